' Stand-in for the DevExpress image editor that PictureEdit.ShowImageEditorDialog opens: the dialog, its
' built-in commands and the host of the project's own commands and tools. It is not DevExpress: it is
' written from Image Explorer's calls on plain WinForms controls.

Namespace DevExpress.XtraEditors
    Partial Public Class PictureEdit
        Public Event ImageEditorDialogShowing As EventHandler(Of ImageEditor.ImageEditorDialogShowingEventArgs)
        Public Event ImageEditorDialogClosed As EventHandler(Of ImageEditor.ImageEditorDialogClosedEventArgs)

        ''' <summary>
        ''' Edits a copy of the picture in a modal dialog; after OK with changes the picture is the edited one.
        ''' </summary>
        Public Sub ShowImageEditorDialog()
            If Image Is Nothing Then Return
            Dim showing As New ImageEditor.ImageEditorDialogShowingEventArgs With {.Image = Image}
            showing.Commands.AddRange(ImageEditor.RotateFlipCommand.BuiltIn())
            RaiseEvent ImageEditorDialogShowing(Me, showing)
            Using dialog As New ImageEditor.ImageEditorDialog(showing.Commands, New Bitmap(showing.Image))
                Dim modified = dialog.ShowDialog(FindForm()) = DialogResult.OK AndAlso dialog.Editor.IsModified
                If modified Then Image = dialog.Editor.Image
                RaiseEvent ImageEditorDialogClosed(Me, New ImageEditor.ImageEditorDialogClosedEventArgs With {.IsImageModified = modified, .Image = dialog.Editor.Image})
            End Using
        End Sub
    End Class
End Namespace

Namespace DevExpress.XtraEditors.ImageEditor
    Public Interface IGraphicCommand
        Sub Execute(editorControl As ImageEditorControl)
        Property Image As Utils.Svg.SvgImage
        ReadOnly Property ToolTip As String
    End Interface

    Public Interface IToolSettingsControl
        Event Changed As EventHandler
        Function GetOperation() As BaseGraphicOperation
    End Interface

    Public MustInherit Class BaseGraphicOperation
        Public MustOverride Function Apply(input As Image) As Image
    End Class

    Public MustInherit Class BaseCachedGraphicOperation
        Inherits BaseGraphicOperation
    End Class

    Public Class ImageEditorDialogShowingEventArgs
        Inherits EventArgs

        Public ReadOnly Property Commands As New List(Of IGraphicCommand)
        Public Property Image As Image
    End Class

    Public Class ImageEditorDialogClosedEventArgs
        Inherits EventArgs

        Public Property IsImageModified As Boolean
        Public Property Image As Image
    End Class

    ''' <summary>
    ''' Shows the picture being edited and hosts the active tool: each Changed of the tool previews its
    ''' operation, Apply commits it and Cancel drops it.
    ''' </summary>
    Public Class ImageEditorControl
        Inherits UserControl

        Private ReadOnly view As New PictureBox With {.Dock = DockStyle.Fill, .SizeMode = PictureBoxSizeMode.Zoom}
        Private ReadOnly toolPanel As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .AutoSize = True}
        Private tool As IToolSettingsControl
        Public ReadOnly Property Image As Image
        Public ReadOnly Property IsModified As Boolean

        Public Sub New(image As Image)
            Me.Image = image
            view.Image = image
            Controls.AddRange({view, toolPanel})
        End Sub

        Public ReadOnly Property EditController As ImageEditorControl
            Get
                Return Me
            End Get
        End Property

        ''' <summary>Replaces the picture by the operation's result.</summary>
        Public Sub DoOperation(operation As BaseGraphicOperation)
            _Image = operation.Apply(Image)
            _IsModified = True
            view.Image = Image
        End Sub

        Public Sub SetActiveTool(tool As IToolSettingsControl)
            CloseTool()
            Me.tool = tool
            AddHandler tool.Changed, AddressOf Preview
            Dim applyButton As New Button With {.Text = "Apply"}, cancelButton As New Button With {.Text = "Cancel"}
            AddHandler applyButton.Click, Sub()
                                              DoOperation(tool.GetOperation())
                                              CloseTool()
                                          End Sub
            AddHandler cancelButton.Click, Sub() CloseTool()
            toolPanel.Controls.AddRange({CType(tool, Control), applyButton, cancelButton})
        End Sub

        Private Sub Preview(sender As Object, e As EventArgs)
            view.Image = tool.GetOperation().Apply(Image)
        End Sub

        Private Sub CloseTool()
            If tool Is Nothing Then Return
            RemoveHandler tool.Changed, AddressOf Preview
            tool = Nothing
            toolPanel.Controls.Clear()
            view.Image = Image
        End Sub
    End Class

    ''' <summary>Built-in command and its operation: rotates or flips the picture.</summary>
    Friend Class RotateFlipCommand
        Inherits BaseGraphicOperation
        Implements IGraphicCommand

        Private ReadOnly type As RotateFlipType
        Public Property Image As Utils.Svg.SvgImage Implements IGraphicCommand.Image
        Public ReadOnly Property ToolTip As String Implements IGraphicCommand.ToolTip

        Private Sub New(toolTip As String, type As RotateFlipType)
            Me.ToolTip = toolTip
            Me.type = type
        End Sub

        Public Shared Function BuiltIn() As IGraphicCommand()
            Return {New RotateFlipCommand("Rotate Left", RotateFlipType.Rotate270FlipNone),
                New RotateFlipCommand("Rotate Right", RotateFlipType.Rotate90FlipNone),
                New RotateFlipCommand("Rotate 180", RotateFlipType.Rotate180FlipNone),
                New RotateFlipCommand("Flip Horizontal", RotateFlipType.RotateNoneFlipX),
                New RotateFlipCommand("Flip Vertical", RotateFlipType.RotateNoneFlipY),
                New RotateFlipCommand("Transpose", RotateFlipType.Rotate90FlipX),
                New RotateFlipCommand("Transverse", RotateFlipType.Rotate270FlipX)}
        End Function

        Public Sub Execute(editorControl As ImageEditorControl) Implements IGraphicCommand.Execute
            editorControl.EditController.DoOperation(Me)
        End Sub

        Public Overrides Function Apply(input As Image) As Image
            Dim output As New Bitmap(input)
            output.RotateFlip(type)
            Return output
        End Function
    End Class

    ''' <summary>One button per command in list order, the editor, OK and Cancel.</summary>
    Friend Class ImageEditorDialog
        Inherits XtraForm

        Friend ReadOnly Editor As ImageEditorControl

        Public Sub New(commands As List(Of IGraphicCommand), image As Image)
            Text = "Image Editor"
            Size = New Size(900, 650)
            StartPosition = FormStartPosition.CenterParent
            Editor = New ImageEditorControl(image) With {.Dock = DockStyle.Fill}
            Dim commandBar As New FlowLayoutPanel With {.Dock = DockStyle.Top, .AutoSize = True}
            Dim tips As New ToolTip
            For Each graphicCommand In commands
                ' The command's SvgImage is never drawn in this stub; each button shows the
                ' tooltip as its text, whereas the DevExpress editor shows the command's image.
                Dim button As New Button With {.Text = graphicCommand.ToolTip, .AutoSize = True}
                tips.SetToolTip(button, graphicCommand.ToolTip)
                AddHandler button.Click, Sub() graphicCommand.Execute(Editor)
                commandBar.Controls.Add(button)
            Next
            Dim okButton As New Button With {.Text = "OK", .DialogResult = DialogResult.OK}
            Dim cancelButton As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel}
            Dim buttonBar As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .AutoSize = True, .FlowDirection = FlowDirection.RightToLeft}
            buttonBar.Controls.AddRange({cancelButton, okButton})
            AcceptButton = okButton
            Me.CancelButton = cancelButton
            Controls.AddRange({Editor, commandBar, buttonBar})
        End Sub
    End Class
End Namespace
