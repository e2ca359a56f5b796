Imports DevExpress.XtraEditors.ImageEditor

Namespace WatermarkDemo
    ''' <summary>
    ''' Editor tool that stamps a text watermark. Its settings start at the values of WatermarkPreset.
    ''' </summary>
    Public Class WatermarkToolControl
        Implements IToolSettingsControl
        ''' <summary>
        ''' Each input's change event is routed to RaiseChanged, so any edit to the text, colour,
        ''' size or tiling raises Changed and a listener can call GetOperation again for the new
        ''' settings.
        ''' </summary>
        Sub New()
            InitializeComponent()
            AddHandler tbText.TextChanged, AddressOf RaiseChanged
            AddHandler btnColor.BackColorChanged, AddressOf RaiseChanged
            AddHandler numSize.ValueChanged, AddressOf RaiseChanged
            AddHandler cbTiled.CheckedChanged, AddressOf RaiseChanged
        End Sub
        ''' <summary>
        ''' Changed is raised once on load, so a listener gets the starting settings before the user
        ''' edits anything.
        ''' </summary>
        Protected Overrides Sub OnLoad(ByVal e As EventArgs)
            MyBase.OnLoad(e)
            RaiseChanged(Me, e)
        End Sub
        ''' <summary>
        ''' The dialog opens on the current colour. Only OK assigns BackColor, which fires
        ''' BackColorChanged and so Changed; cancelling leaves the colour and raises nothing.
        ''' </summary>
        Private Sub btnColor_Click(sender As Object, e As EventArgs) Handles btnColor.Click
            Using dialog As New ColorDialog With {.Color = btnColor.BackColor}
                If dialog.ShowDialog(Me) = DialogResult.OK Then
                    btnColor.BackColor = dialog.Color
                End If
            End Using
        End Sub
        Public Event Changed As EventHandler Implements IToolSettingsControl.Changed
        ''' <summary>
        ''' Whichever control fired, listeners see this tool control as the sender and empty event
        ''' arguments.
        ''' </summary>
        Private Sub RaiseChanged(sender As Object, e As EventArgs)
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub
        ''' <summary>
        ''' Each call takes a fresh snapshot of the current values, so later edits never alter an
        ''' operation already handed out; the Decimal from numSize widens to Single.
        ''' </summary>
        Public Function GetOperation() As BaseGraphicOperation Implements IToolSettingsControl.GetOperation
            Return New WatermarkGraphicOperation(tbText.Text, btnColor.BackColor, numSize.Value, cbTiled.Checked)
        End Function
    End Class

    ''' <summary>
    ''' Draws the text once in the middle of the picture, or repeated over all of it when tiled.
    ''' </summary>
    Public Class WatermarkGraphicOperation
        Inherits BaseCachedGraphicOperation
        Private ReadOnly text As String
        Private ReadOnly color As Color
        Private ReadOnly size As Single
        Private ReadOnly tiled As Boolean
        Public Sub New(ByVal text As String, ByVal color As Color, ByVal size As Single, ByVal tiled As Boolean)
            Me.text = text
            Me.color = color
            Me.size = size
            Me.tiled = tiled
        End Sub

        ''' <summary>
        ''' The caller owns the returned bitmap.
        ''' </summary>
        Public Overrides Function Apply(ByVal input As Image) As Image
            ' The result is drawn into a new bitmap, so the input image is left unchanged.
            Dim outputImage As Image = New Bitmap(input)
            ' The size is the font's em size in points, and a Font with a size of zero or less
            ' throws ArgumentException. All three GDI+ objects are released when the block ends.
            Using canvas As Graphics = Graphics.FromImage(outputImage), textFont As New Font(FontFamily.GenericSansSerif, size), brush As New SolidBrush(color)
                Dim extent As SizeF = canvas.MeasureString(text, textFont)
                If tiled Then
                    ' Rows step by twice the text height, which leaves one text height blank
                    ' between rows. With a height of 20, rows fall at 0, 40, 80 and onward up to
                    ' the image height.
                    For y As Single = 0 To outputImage.Height Step extent.Height * 2
                        ' Columns step by the text width plus its height. With a width of 100 and
                        ' a height of 20, copies start at x 0, 120, 240, so the gap between them
                        ' is one text height.
                        For x As Single = 0 To outputImage.Width Step extent.Width + extent.Height
                            canvas.DrawString(text, textFont, brush, x, y)
                        Next
                    Next
                Else
                    ' Centring subtracts the text extent. An 800-pixel-wide image with a 200-pixel
                    ' text gives x = 300. Text wider than the image gets a negative x and is
                    ' clipped on both sides.
                    canvas.DrawString(text, textFont, brush, (outputImage.Width - extent.Width) / 2, (outputImage.Height - extent.Height) / 2)
                End If
            End Using
            Return outputImage
        End Function
    End Class
End Namespace
