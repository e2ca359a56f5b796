' Two image editor commands: the base command opens an interactive watermark tool, while the
' preset subclass skips the tool and applies a fixed watermark operation directly through the edit
' controller.
Imports DevExpress.XtraEditors.ImageEditor
Imports DevExpress.Utils.Svg
Imports Image_Explorer.WatermarkDemo

Public Class WatermarkCommand
    Implements DevExpress.XtraEditors.ImageEditor.IGraphicCommand

    Public Overridable Sub Execute(ByVal editorControl As ImageEditorControl) Implements IGraphicCommand.Execute
        editorControl.SetActiveTool(New WatermarkDemo.WatermarkToolControl())
    End Sub

    Public Property Image As SvgImage Implements IGraphicCommand.Image

    Public Overridable ReadOnly Property ToolTip As String Implements IGraphicCommand.ToolTip
        Get
            Return "Watermark"
        End Get
    End Property
End Class

Public Class WatermarkPreset
    Inherits WatermarkCommand

    Public Overrides Sub Execute(ByVal editorControl As ImageEditorControl)
        ' The operation runs immediately with hard-coded arguments, in place of the interactive
        ' tool that the base command would open.
        editorControl.EditController.DoOperation(New WatermarkDemo.WatermarkGraphicOperation("Copyright", Color.LightBlue, 15, True))
    End Sub

    Public Overrides ReadOnly Property ToolTip As String
        Get
            Return "Watermark Preset"
        End Get
    End Property
End Class
