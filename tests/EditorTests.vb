Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.ImageEditor
Imports Image_Explorer
Imports Image_Explorer.WatermarkDemo

''' <summary>The project's editor commands, each run on an editor in a shown window as the dialog holds it.</summary>
Public Class EditorTests
    ''' <summary>
    ''' Shows the window before returning so the editor and any tool window it opens get real
    ''' handles and layout. The editor comes back through editor, and the caller's Using disposes
    ''' the window together with the docked editor.
    ''' </summary>
    Private Shared Function Host(picture As Image, ByRef editor As ImageEditorControl) As Form
        Dim window As New Form With {.Size = New Size(900, 400)}
        editor = New ImageEditorControl(picture) With {.Dock = DockStyle.Fill}
        window.Controls.Add(editor)
        window.Show()
        Return window
    End Function

    ''' <summary>
    ''' Searches every nested control, and Single throws unless the command shows exactly one
    ''' PictureBox, so a tool with a second picture box would fail every test that reads its
    ''' preview.
    ''' </summary>
    Private Shared Function Preview(window As Form) As Bitmap
        Return CType(Descendants(window).OfType(Of PictureBox)().Single().Image, Bitmap)
    End Function

    ''' <summary>
    ''' Walks the pixels by flat index, with x = i Mod width and y = i \ width, so in a 300-wide
    ''' picture i = 301 is (1, 1). Comparing ToArgb lets a named colour such as LightBlue match a
    ''' drawn pixel of the same value.
    ''' </summary>
    Private Shared Function Count(picture As Image, colour As Color) As Integer
        Dim bitmap = CType(picture, Bitmap)
        Return Enumerable.Range(0, bitmap.Width * bitmap.Height).Count(Function(i) bitmap.GetPixel(i Mod bitmap.Width, i \ bitmap.Width).ToArgb() = colour.ToArgb())
    End Function

    ''' <summary>
    ''' A new Bitmap starts transparent, so it is cleared to opaque white and holds no LightBlue
    ''' until a watermark is drawn.
    ''' </summary>
    Private Shared Function White(width As Integer, height As Integer) As Bitmap
        Dim picture As New Bitmap(width, height)
        Using canvas = Graphics.FromImage(picture)
            canvas.Clear(Color.White)
        End Using
        Return picture
    End Function

    <Fact>
    Public Sub FiltersGiveThePixelValuesTheirMatricesState()
        ' Pure red and a gray of 0.5. Mono's libgdiplus wraps a channel below 0 instead of clamping
        ' it, so the black side of Black & White can't be checked here.
        Dim picture As New Bitmap(2, 1)
        picture.SetPixel(0, 0, Color.FromArgb(255, 0, 0))
        picture.SetPixel(1, 0, Color.FromArgb(128, 128, 128))
        Dim editor As ImageEditorControl = Nothing
        Using window = Host(picture, editor)
            Call New FiltersCommand().Execute(editor)
            Dim combo = Descendants(window).OfType(Of ImageComboBoxEdit)().Single()
            Dim results As New Dictionary(Of String, Color())
            ' The preview is read right after each selection, so it must update at once when the
            ' combo's item changes. The loop ends on Black & White, which is what Apply commits
            ' below.
            For Each filterName In {"Normal", "Grayscale", "Negative", "Black & White"}
                combo.SelectedItem = combo.Items.Cast(Of Controls.ImageComboBoxItem)().Single(Function(item) CStr(item.Value) = filterName)
                results(filterName) = Enumerable.Range(0, 2).Select(Function(x) Preview(window).GetPixel(x, 0)).ToArray()
            Next
            Assert.Equal(11, combo.Items.Count)
            Assert.Equal({picture.GetPixel(0, 0), picture.GetPixel(1, 0)}, results("Normal"))
            ' 255 × 0.33 ≈ 84, so this range accepts a red weight of about a third.
            Assert.InRange(results("Grayscale")(0).R, 83, 85)
            Assert.Equal(results("Grayscale")(0).R, results("Grayscale")(0).B)
            ' Inverting (255, 0, 0) channel by channel gives (0, 255, 255).
            Assert.Equal(Color.FromArgb(0, 255, 255).ToArgb(), results("Negative")(0).ToArgb())
            ' The gray of 128 must come out white, so 128 has to fall on the white side of the
            ' threshold.
            Assert.Equal(Color.White.ToArgb(), results("Black & White")(1).ToArgb())

            Click(window, "Apply")
            Assert.True(editor.IsModified)
            ' Pixel (1, 0) turning white shows that the filter selected last was written into the
            ' editor's image.
            Assert.Equal(Color.White.ToArgb(), CType(editor.Image, Bitmap).GetPixel(1, 0).ToArgb())
        End Using
    End Sub

    <Fact>
    Public Sub TheWatermarkToolPreviewsEachChangeAndAppliesItsColour()
        Dim editor As ImageEditorControl = Nothing
        Using window = Host(White(300, 200), editor)
            Call New WatermarkCommand().Execute(editor)
            Dim first = Preview(window)
            Assert.True(Count(first, Color.LightBlue) > 0)
            Named(Of TextBox)(window, "tbText").Text = "A different text"
            ' Changing the text must redraw the preview, while the editor's own image stays free
            ' of the colour until Apply.
            Assert.NotEqual(Count(first, Color.LightBlue), Count(Preview(window), Color.LightBlue))
            Assert.Equal(0, Count(editor.Image, Color.LightBlue))

            Click(window, "Apply")
            ' After Apply the editor's image holds as many light blue pixels as the preview did.
            Assert.Equal(Count(Preview(window), Color.LightBlue), Count(editor.Image, Color.LightBlue))
            Assert.True(Count(editor.Image, Color.LightBlue) > 0)
        End Using
    End Sub

    <Fact>
    Public Sub ThePresetStampsLightBlueOverTheWholePicture()
        Dim editor As ImageEditorControl = Nothing
        Using window = Host(White(300, 200), editor)
            Call New WatermarkPreset().Execute(editor)
            Dim stamped = CType(editor.Image, Bitmap)
            ' The top-left and bottom-right quarters of the 300 × 200 picture are checked
            ' separately, so a stamp confined to one corner fails.
            Assert.True(Count(stamped.Clone(New Rectangle(0, 0, 150, 100), stamped.PixelFormat), Color.LightBlue) > 0)
            Assert.True(Count(stamped.Clone(New Rectangle(150, 100, 150, 100), stamped.PixelFormat), Color.LightBlue) > 0)
        End Using
    End Sub

    <Fact>
    Public Sub TiledCoversMoreThanOneStampAndLeavesTheInputAlone()
        Dim picture = White(300, 200)
        Dim once = New WatermarkGraphicOperation("Copyright", Color.LightBlue, 15, False).Apply(picture)
        Dim tiled = New WatermarkGraphicOperation("Copyright", Color.LightBlue, 15, True).Apply(picture)
        Assert.True(Count(once, Color.LightBlue) > 0)
        ' Tiling must give more than three times the pixels of one stamp. Both Apply calls must
        ' return new images, because the input has to stay white.
        Assert.True(Count(tiled, Color.LightBlue) > 3 * Count(once, Color.LightBlue))
        Assert.Equal(0, Count(picture, Color.LightBlue))
    End Sub
End Class
