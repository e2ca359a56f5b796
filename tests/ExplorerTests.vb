Imports DevExpress.XtraEditors
Imports Image_Explorer
Imports Jam.Shell

''' <summary>The main window's jobs, through Form1 as the program starts it.</summary>
Public Class ExplorerTests
    ''' <summary>
    ''' The startup test requires this to equal the folder the list shows first.
    ''' </summary>
    Private Shared ReadOnly Pictures As String = Path.Combine(Environment.GetEnvironmentVariable("HOME"), "Pictures")
    ''' <summary>
    ''' The tests expect these buttons disabled when no picture is selected. They become enabled
    ''' once a picture with metadata and GPS data is selected.
    ''' </summary>
    Private Shared ReadOnly Buttons As String() = {"btnShowImageEditor", "btnShowOnMap", "btnUpdateMetaData"}

    ''' <summary>
    ''' Writes into the real pictures folder rather than a temporary one. The startup test asserts
    ''' the exact listing, so any other visible entry there makes it fail.
    ''' </summary>
    Private Shared Sub FillPictures()
        Directory.CreateDirectory(Path.Combine(Pictures, "sub"))
        SaveBitmap(Path.Combine(Pictures, "a.png"), 8, 8)
        SaveBitmap(Path.Combine(Pictures, "b.jpg"), 8, 8)
        SaveBitmap(Path.Combine(Pictures, "sub", "c.png"), 8, 8)
    End Sub

    ''' <summary>
    ''' Setting Path after Show replaces whatever folder the form opened while loading.
    ''' </summary>
    Private Shared Function Open(folderPath As String) As Form1
        Dim form As New Form1()
        form.Show()
        Named(Of ShellListView)(form, "ShellListView1").Path = folderPath
        Return form
    End Function

    ''' <summary>
    ''' Returns the items' display texts, which are bare file and folder names, in list order.
    ''' </summary>
    Private Shared Function Listed(form As Form) As String()
        Return Named(Of ShellListView)(form, "ShellListView1").Items.Cast(Of ListViewItem)().Select(Function(item) item.Text).ToArray()
    End Function

    ''' <summary>Selects a file in the list and, for a picture, waits for its preview.</summary>
    Private Shared Function SelectFile(form As Form, name As String) As PictureEdit
        ' Items(name) looks the item up by key, so the list needs an item whose name equals the
        ' file name.
        Named(Of ShellListView)(form, "ShellListView1").Items(name).Selected = True
        Dim preview = Named(Of PictureEdit)(form, "PictureEdit1")
        ' Waits only when the caption already names the file, which the tests see for pictures;
        ' for other files it returns at once. WaitFor gives up after five seconds without
        ' throwing, so the callers assert afterwards.
        If preview.Properties.Caption.Text = name Then WaitFor(Function() preview.Image IsNot Nothing)
        Return preview
    End Function

    Private Shared Function MetadataOf(form As Form, directoryName As String) As String()
        ' Single throws if the metadata tree has no top node with this directory name, or more
        ' than one. The returned texts look like "Title: Harbour".
        Dim directoryNode = Named(Of TreeView)(form, "TreeList_MetaData").Nodes.Cast(Of TreeNode)().Single(Function(node) node.Text = directoryName)
        Return directoryNode.Nodes.Cast(Of TreeNode)().Select(Function(node) node.Text).ToArray()
    End Function

    <Fact>
    Public Sub StartsOnThePicturesFolderWithTheButtonsDisabled()
        FillPictures()
        Using form As New Form1()
            form.Show()
            Assert.Equal("Image Explorer", form.Text)
            Assert.Equal(New Size(16, 16), form.IconOptions.Image.Size)
            Assert.Equal(Pictures, Named(Of ShellListView)(form, "ShellListView1").Path)
            ' Sorted because the assertion checks content, not order; the subfolder is listed
            ' beside the files.
            Assert.Equal({"a.png", "b.jpg", "sub"}, Listed(form).OrderBy(Function(name) name))
            ' Every item, the folder included, must have an image index, so each entry starts with
            ' an image.
            Assert.All(Named(Of ShellListView)(form, "ShellListView1").Items.Cast(Of ListViewItem)(), Sub(item) Assert.True(item.ImageIndex >= 0))
            Assert.Equal(Pictures, Named(Of ShellComboBox)(form, "ShellComboBox1").Text)
            Assert.All(Buttons, Sub(button) Assert.False(Named(Of Control)(form, button).Enabled))
        End Using
    End Sub

    <Fact>
    Public Sub OpeningAFolderInTheTreeShowsItInTheListAndCombo()
        FillPictures()
        Using form As New Form1()
            form.Show()
            Dim tree = Named(Of ShellTreeView)(form, "ShellTreeView1")
            ' At start the tree's selected node is the Pictures folder, so sub is one of its
            ' children. Selecting it must move the list and the combo as well.
            tree.SelectedNode = tree.SelectedNode.Nodes.Cast(Of TreeNode)().Single(Function(node) node.Text = "sub")
            Assert.Equal({"c.png"}, Listed(form))
            Assert.Equal(Path.Combine(Pictures, "sub"), Named(Of ShellComboBox)(form, "ShellComboBox1").Text)
        End Using
    End Sub

    <Fact>
    Public Sub SelectingAPictureShowsItsPreviewMetadataAndGpsPosition()
        Dim folderPath = Folder("gps.jpg")
        SaveBitmap(Path.Combine(folderPath, "plain.JPG"), 8, 8)
        ' Saved so the culture can be put back after the selection that builds the map query.
        Dim culture = Threading.Thread.CurrentThread.CurrentCulture
        Using form = Open(folderPath)
            ' A comma as the decimal separator must not reach the map query.
            Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
            Dim preview = SelectFile(form, "gps.jpg")
            Threading.Thread.CurrentThread.CurrentCulture = culture
            Assert.NotNull(preview.Image)
            Assert.Equal("gps.jpg", preview.Properties.Caption.Text)
            Assert.Contains("Title: Harbour", MetadataOf(form, "Exif IFD0"))
            Assert.All(Buttons, Sub(button) Assert.True(Named(Of Control)(form, button).Enabled))
            ' mapURL is a private field of Form1, read by reflection. It must end with the
            ' latitude, a comma, then the longitude.
            Dim mapURL = GetType(Form1).GetField("mapURL", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            Assert.EndsWith("query=51.5,-0.12", CStr(mapURL.GetValue(form)))

            ' An upper-case extension is still a picture; without GPS data there is no map.
            SelectFile(form, "plain.JPG")
            Assert.Equal("plain.JPG", preview.Properties.Caption.Text)
            Assert.False(Named(Of Control)(form, "btnShowOnMap").Enabled)
            Assert.True(Named(Of Control)(form, "btnShowImageEditor").Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub SelectingAFileOfAnotherTypeClearsThePreview()
        Dim folderPath = Folder("gps.jpg")
        File.WriteAllText(Path.Combine(folderPath, "notes.txt"), "text")
        Using form = Open(folderPath)
            ' A picture is selected first, so the clearing is tested against a filled preview, a
            ' filled metadata tree and enabled buttons.
            SelectFile(form, "gps.jpg")
            Dim preview = SelectFile(form, "notes.txt")
            Assert.Null(preview.Image)
            ' SelectFile does not wait here, because the caption does not name notes.txt.
            Assert.Equal("", preview.Properties.Caption.Text)
            Assert.Empty(Named(Of TreeView)(form, "TreeList_MetaData").Nodes)
            Assert.All(Buttons, Sub(button) Assert.False(Named(Of Control)(form, button).Enabled))
        End Using
    End Sub

    <Fact>
    Public Sub UpdateDetailsWritesTheChangedFieldsOnOkOnly()
        Dim file = Path.Combine(Folder("gps.jpg"), "gps.jpg")
        ' clip.wav is used at the end to reach the case where the metadata writer cannot open the
        ' file.
        IO.File.WriteAllText(Path.Combine(Path.GetDirectoryName(file), "clip.wav"), "not a picture")
        Using form = Open(Path.GetDirectoryName(file))
            SelectFile(form, "gps.jpg")
            Dim before = IO.File.ReadAllBytes(file)
            Dim shownTitle As String = Nothing
            ' The dialog must show the title read from the file, and the edit is then thrown away
            ' by Cancel, leaving the bytes unchanged.
            WithDialog("Update Image MetaData", Sub() Click(form, "Update Details"),
                       Sub(dialog)
                           shownTitle = Named(Of Control)(dialog, "tbTitle").Text
                           Named(Of Control)(dialog, "tbTitle").Text = "Quay"
                           Click(dialog, "Cancel")
                       End Sub)
            Assert.Equal("Harbour", shownTitle)
            Assert.Equal(before, IO.File.ReadAllBytes(file))

            WithDialog("Update Image MetaData", Sub() Click(form, "Update Details"),
                       Sub(dialog)
                           Named(Of Control)(dialog, "tbTitle").Text = "Quay"
                           Named(Of Control)(dialog, "tbSubject").Text = "Boats"
                           Click(dialog, "OK")
                       End Sub)
            ' After OK the metadata tree shows the new values, and the GPS directory must survive
            ' the write of the two fields.
            Assert.Contains("Title: Quay", MetadataOf(form, "Exif IFD0"))
            Assert.Contains("Subject: Boats", MetadataOf(form, "Exif IFD0"))
            Assert.Contains("GPS", Named(Of TreeView)(form, "TreeList_MetaData").Nodes.Cast(Of TreeNode)().Select(Function(node) node.Text))

            ' A listed type that the EXIF writer can't open gives a message, not a crash.
            SelectFile(form, "clip.wav")
            Dim message As String = Nothing
            ' The dialog is found by its title, so message ends up equal to that title. It stays
            ' Nothing only when no such dialog opened, which is what the assertion catches.
            WithDialog("Update Details", Sub() Click(form, "Update Details"), Sub(dialog) message = dialog.Text)
            Assert.NotNull(message)
        End Using
    End Sub

    <Fact>
    Public Sub TheEditorSavesThePictureOnlyWhenItWasChanged()
        Dim file = Path.Combine(Folder("gps.jpg"), "gps.jpg")
        Using form = Open(Path.GetDirectoryName(file))
            Dim preview = SelectFile(form, "gps.jpg")
            Dim before = IO.File.ReadAllBytes(file)
            Dim commands As String() = Nothing
            WithDialog("Image Editor", Sub() Click(form, "Show Image Editor"),
                       Sub(dialog)
                           commands = Descendants(dialog).OfType(Of Button)().Select(Function(button) button.Text).ToArray()
                           Click(dialog, "OK")
                       End Sub)
            ' The first seven buttons are skipped; the next three must be the project's commands
            ' in this order.
            Assert.Equal({"Watermark", "Watermark Preset", "Filters"}, commands.Skip(7).Take(3))
            ' Pressing OK with no edit must leave the file byte for byte as it was.
            Assert.Equal(before, IO.File.ReadAllBytes(file))

            ' The menu is shown so that its first item, Edit, can be clicked as a user would.
            preview.ContextMenuStrip.Show(preview, Point.Empty)
            WithDialog("Image Editor", Sub() preview.ContextMenuStrip.Items(0).PerformClick(),
                       Sub(dialog)
                           Click(dialog, "Rotate Left")
                           Click(dialog, "OK")
                       End Sub)
            Using saved As New Bitmap(file)
                ' Rotating left swaps width and height, so a 48 × 64 result means gps.jpg is 64
                ' wide and 48 high. The file must still be saved as JPEG, and the preview must
                ' show the new size.
                Assert.Equal(New Size(48, 64), saved.Size)
                Assert.Equal(Imaging.ImageFormat.Jpeg, saved.RawFormat)
            End Using
            Assert.Equal(New Size(48, 64), preview.Image.Size)
        End Using
    End Sub

    <Fact>
    Public Sub ThePreviewMenuHoldsEditZoomAndTheCamera()
        Using form As New Form1()
            form.Show()
            Dim menu = Named(Of PictureEdit)(form, "PictureEdit1").ContextMenuStrip
            menu.Show(form, Point.Empty)
            Assert.Equal({"Edit", "Zoom", "Take Picture from Camera"}, menu.Items.Cast(Of ToolStripItem)().Select(Function(item) item.Text))
            ' Zoom is the second item, and its submenu items are checked here.
            Assert.Equal({"Zoom In", "Zoom Out", "Fit"}, CType(menu.Items(1), ToolStripMenuItem).DropDownItems.Cast(Of ToolStripItem)().Select(Function(item) item.Text))
            menu.Close()
        End Using
    End Sub
End Class
