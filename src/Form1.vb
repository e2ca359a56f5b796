' Browses the file system from My Pictures and, for a selected file whose extension is on a fixed
' list, shows a preview and a tree of its metadata. The form can also open the file's GPS position
' as a map search, edit four EXIF text fields, and save edits made in the image editor back to the
' file. Selecting a file drives everything. The selection handler loads the preview, calls
' GetMetaData and stores currentlyselectedfilename. The update and editor-close handlers then read
' and overwrite that stored path, so the buttons that reach them are enabled only after a listed
' file is selected.
Imports DevExpress.XtraEditors.ImageEditor
Imports ExifLibrary
Imports MetadataExtractor
Imports MetadataExtractor.Formats.Exif

Public Class Form1
    ''' <summary>
    ''' Assigned only when the editor dialog is about to show, to the image it opens with.
    ''' </summary>
    Dim currentimage As Image
    ''' <summary>
    ''' Not cleared when an unlisted file is selected; the buttons that use it are disabled instead.
    ''' </summary>
    Dim currentlyselectedfilename As String
    ''' <summary>
    ''' Stays Nothing until a file with a GPS position is read, so the map button does nothing
    ''' before then.
    ''' </summary>
    Dim mapURL As String

    ''' <summary>
    ''' Declared without a type, so these hold late-bound Object values; they are used only to build
    ''' mapURL.
    ''' </summary>
    Dim latitude = Nothing
    Dim longitude = Nothing

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Me.MaximizeBox = False
        Me.FormBorderStyle = FormBorderStyle.Fixed3D

        'Add treeview 
        ShellComboBox1.ShellControlConnector = ShellControlConnector1
        ' The combo, tree and list are all given the same ShellControlConnector1.
        ShellTreeView1.FileSystemOnly = True
        ShellTreeView1.MultipleRoots = Jam.Shell.MultipleRoots.Max
        ShellTreeView1.ShowHidden = False
        ShellTreeView1.ShellControlConnector = ShellControlConnector1

        ' Add listview
        ShellListView1.FileSystemOnly = True
        ShellListView1.ShowHidden = False
        ShellListView1.ShowGroups = False
        ' Single selection keeps SelectedIndexChanged valid, since it reads only SelectedItems(0).
        ShellListView1.MultiSelect = False
        ShellListView1.ShellControlConnector = ShellControlConnector1
        ShellListView1.ViewState = Jam.Shell.ViewState.Thumbnails
        ShellListView1.ThumbnailSize = New Size(150, 150)
        ShellListView1.Path = Jam.Shell.ShellFolder.MyPictures

        ' Picture Editor
        PictureEdit1.Properties.ShowEditMenuItem = DevExpress.Utils.DefaultBoolean.True
        PictureEdit1.Properties.ShowZoomSubMenu = DevExpress.Utils.DefaultBoolean.True
        PictureEdit1.Properties.ShowCameraMenuItem = DevExpress.XtraEditors.Controls.CameraMenuItemVisibility.Always

        PictureEdit1.Properties.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Zoom


        ' Created in code rather than the designer and used as the menu manager for the picture
        ' control.
        Dim MyBarmanager As DevExpress.XtraBars.BarManager = New DevExpress.XtraBars.BarManager
        PictureEdit1.MenuManager = MyBarmanager

        ' Attached once at load. Attaching it again would insert the extra editor tools twice.
        AddHandler PictureEdit1.ImageEditorDialogShowing, AddressOf Me.PictureEdit1_ImageEditorDialogShowing

        ' Metadata
        Dim column = TreeList_MetaData.Columns.Add()
        column.VisibleIndex = 0
        TreeList_MetaData.OptionsView.ShowIndicator = False
        TreeList_MetaData.OptionsView.ShowColumns = False
        TreeList_MetaData.OptionsBehavior.ReadOnly = True
        TreeList_MetaData.OptionsSelection.EnableAppearanceFocusedCell = False
        TreeList_MetaData.OptionsSelection.EnableAppearanceFocusedRow = False
        TreeList_MetaData.OptionsBehavior.Editable = False

    End Sub


    Private Sub btnShowOnMap_Click(sender As Object, e As EventArgs) Handles btnShowOnMap.Click
        If mapURL IsNot Nothing Then
            ' Hands the URL to the shell, which opens it with the default handler for web
            ' addresses.
            System.Diagnostics.Process.Start(mapURL)
        End If
    End Sub

    ''' <summary>
    ''' Reads every metadata directory of the file, keeps the first GPS position for the map button,
    ''' then rebuilds the tree with one top-level node per directory and one child per tag. It is
    ''' called on selection and again after details are saved.
    ''' </summary>
    Public Sub GetMetaData(ByVal imagepath As String)

        ' A failure while reading clears the tree and disables the map button, so no data or
        ' location of the previous file stays shown.
        Try

            Dim directories As IReadOnlyList(Of MetadataExtractor.Directory) = ImageMetadataReader.ReadMetadata(imagepath)
            ' Only the first GPS directory is considered if a file has several.
            Dim gps As GpsDirectory = directories.OfType(Of GpsDirectory)().FirstOrDefault()

            If gps IsNot Nothing AndAlso gps.GetGeoLocation() IsNot Nothing Then
                ' mapURL keeps its last value when a later file has no GPS position. Only the
                ' disabled button stops that stale location being opened.
                latitude = gps.GetGeoLocation().Latitude
                longitude = gps.GetGeoLocation().Longitude
                ' Invariant culture keeps a dot as the decimal separator, e.g. 48.8584 and 2.2945
                ' give query=48.8584,2.2945; a comma culture would yield 48,8584 and break the
                ' pair.
                mapURL = "https://www.google.com/maps/search/?api=1&query=" & Convert.ToString(latitude, Globalization.CultureInfo.InvariantCulture) & "," & Convert.ToString(longitude, Globalization.CultureInfo.InvariantCulture)
                btnShowOnMap.Enabled = True
            Else
                btnShowOnMap.Enabled = False
            End If

            ' Console output only; the tree below does not depend on it.
            For Each Directory In directories
                For Each tag As MetadataExtractor.Tag In Directory.Tags
                    Console.WriteLine(tag)
                Next
            Next

            ' Left as Nothing, so every directory node is appended at the top level.
            Dim parentnode As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
            Dim rootnode As DevExpress.XtraTreeList.Nodes.TreeListNode
            TreeList_MetaData.ClearNodes()

            ' Get the Tag Node List
            For Each Directory In directories

                rootnode = TreeList_MetaData.AppendNode(New Object() {Directory.Name}, parentnode)

                For Each tag As MetadataExtractor.Tag In Directory.Tags
                    Dim nametext As String = ""
                    ' Shortens the four Windows XP tag names; every other tag keeps its own name.
                    Select Case tag.Name
                        Case "Windows XP Title"
                            nametext = "Title"
                        Case "Windows XP Comment"
                            nametext = "Comment"
                        Case "Windows XP Keywords"
                            nametext = "Keywords"
                        Case "Windows XP Subject"
                            nametext = "Subject"
                        Case Else
                            nametext = tag.Name
                    End Select

                    ' E.g. tag Windows XP Title with description Holiday shows as "Title:
                    ' Holiday".
                    TreeList_MetaData.AppendNode(New Object() {nametext & ": " & tag.Description}, rootnode)
                Next
            Next

            TreeList_MetaData.ExpandAll()

        Catch ex As Exception
            TreeList_MetaData.ClearNodes()
            btnShowOnMap.Enabled = False
        End Try

    End Sub

    Private Sub btnUpdateDetails_Click(sender As Object, e As EventArgs) Handles btnUpdateMetaData.Click
        If currentlyselectedfilename IsNot Nothing Then

            Dim exifImage As ImageFile
            Try
                exifImage = ImageFile.FromFile(currentlyselectedfilename)
            Catch ex As Exception
                ' A listed type that the EXIF writer can't open, such as a raw or video file.
                MessageBox.Show(Me, ex.Message, "Update Details")
                Exit Sub
            End Try

            ' A missing tag shows as an empty field; left empty, it compares equal below and is
            ' not written.
            Dim copyright As String = ""
            Dim title As String = ""
            Dim comment As String = ""
            Dim subject As String = ""

            If exifImage.Properties.Get(ExifTag.Copyright) IsNot Nothing Then
                copyright = exifImage.Properties.Get(ExifTag.Copyright).Value
            End If

            If exifImage.Properties.Get(ExifTag.WindowsTitle) IsNot Nothing Then
                title = exifImage.Properties.Get(ExifTag.WindowsTitle).Value
            End If

            If exifImage.Properties.Get(ExifTag.WindowsComment) IsNot Nothing Then
                comment = exifImage.Properties.Get(ExifTag.WindowsComment).Value
            End If

            If exifImage.Properties.Get(ExifTag.WindowsSubject) IsNot Nothing Then
                subject = exifImage.Properties.Get(ExifTag.WindowsSubject).Value
            End If

            Dim MetaDataUpdateForm As New MetaDataUpdateForm(copyright, title, comment, subject)

            If (MetaDataUpdateForm.ShowDialog(Me) = DialogResult.OK) Then

                ' Comparing with the values read means untouched fields are never set, so absent
                ' tags are not created empty.
                If copyright <> MetaDataUpdateForm.NewCopyright Then
                    exifImage.Properties.Set(ExifTag.Copyright, MetaDataUpdateForm.NewCopyright)
                End If

                If title <> MetaDataUpdateForm.NewTitle Then
                    exifImage.Properties.Set(ExifTag.WindowsTitle, MetaDataUpdateForm.NewTitle)
                End If

                If comment <> MetaDataUpdateForm.NewComment Then
                    exifImage.Properties.Set(ExifTag.WindowsComment, MetaDataUpdateForm.NewComment)
                End If

                If subject <> MetaDataUpdateForm.NewSubject Then
                    exifImage.Properties.Set(ExifTag.WindowsSubject, MetaDataUpdateForm.NewSubject)
                End If


                exifImage.Save(currentlyselectedfilename)

                ' Rereads the file so the tree, and mapURL if a position is present, reflect what
                ' was saved.
                GetMetaData(currentlyselectedfilename)

            End If

        End If

    End Sub

    Private Sub ShellListView1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ShellListView1.SelectedIndexChanged
        ' When the selection becomes empty, the previous preview and metadata stay shown.
        If ShellListView1.SelectedItems.Count <> 0 Then

            Dim extension As String = System.IO.Path.GetExtension(ShellListView1.SelectedItems(0).FullPath)

            ' Rebuilt on each selection; it lists audio and video types as well as images.
            Dim ImageFormats As New List(Of String) From {
                ".jpg", ".jpeg", ".png", ".gif", ".bmp",
                ".heic", ".heif", ".ico", ".webp", ".pcx",
                ".ai", ".eps", ".nef", ".crw", ".cr2",
                ".orf", ".arw", ".raf", ".srw", ".x3f",
                ".rw2", ".rwl", ".dcr", ".tif", ".tiff", ".psd",
                ".dng", ".mp3", ".j2c", ".jp2", ".jpf",
                ".jpm", ".mj2", ".3g2", ".3gp", ".m4v",
                ".mov", ".mp4", ".m2v", ".mts", ".pbm",
                ".pnm", ".pgm", ".ppm", ".wav", ".avi"
            }

            ' Extensions are lower-cased before the lookup, so .JPG matches .jpg.
            If ImageFormats.Contains(extension.ToLower) Then
                ' Loading is asynchronous, so GetMetaData below can run before the preview
                ' finishes.
                PictureEdit1.LoadAsync(ShellListView1.SelectedItems(0).FullPath)
                PictureEdit1.Properties.Caption.Text = ShellListView1.SelectedItems(0).Name

                GetMetaData(ShellListView1.SelectedItems(0).FullPath)

                currentlyselectedfilename = ShellListView1.SelectedItems(0).FullPath
                btnShowImageEditor.Enabled = True
                btnUpdateMetaData.Enabled = True

            Else

                ' An unlisted file clears the preview and metadata and disables the three buttons,
                ' leaving the stored path unused.
                PictureEdit1.EditValue = Nothing
                PictureEdit1.Properties.Caption.Text = ""
                TreeList_MetaData.ClearNodes()
                btnShowOnMap.Enabled = False
                btnShowImageEditor.Enabled = False
                btnUpdateMetaData.Enabled = False

            End If

        End If
    End Sub


    Private Sub btnShowImageEditor_Click(sender As Object, e As EventArgs) Handles btnShowImageEditor.Click
        ' Raises ImageEditorDialogShowing before the dialog appears, which is where the extra
        ' tools are added.
        PictureEdit1.ShowImageEditorDialog()
    End Sub


    Private Sub PictureEdit1_ImageEditorDialogShowing(sender As Object, e As ImageEditorDialogShowingEventArgs)
        ' Positions 7 and 8 place the two tools among the built-in commands, and must not exceed
        ' the built-in count or Insert throws. The preset then goes in at 8, next to the watermark
        ' tool. The svgImageCollection1 indices follow the designer's Add order, so reordering it
        ' changes these icons.
        e.Commands.Insert(7, New WatermarkCommand() With {
        .Image = svgImageCollection1(0)
    })
        e.Commands.Insert(8, New FiltersCommand() With {
        .Image = svgImageCollection1(2)
    })
        e.Commands.Insert(8, New WatermarkPreset() With {
        .Image = svgImageCollection1(1)
    })


        ' Keeps the image the editor starts from.
        currentimage = e.Image
    End Sub

    Private Sub PictureEdit1_ImageEditorDialogClosed(sender As Object, e As ImageEditorDialogClosedEventArgs) Handles PictureEdit1.ImageEditorDialogClosed
        ' Unmodified edits write nothing.
        If e.IsImageModified Then
            ' Writes over the file most recently selected with a listed extension, in the file's own
            ' format.
            Dim format As Imaging.ImageFormat
            ' Image.FromFile holds the file open until disposed, so the Using block releases it
            ' before Save writes to the same path.
            Using original As Image = Image.FromFile(currentlyselectedfilename)
                format = original.RawFormat
            End Using
            e.Image.Save(currentlyselectedfilename, format)
        End If
    End Sub
End Class
