' Command for the DevExpress image editor that, when run, sets a new FiltersControl as the
' editor's active tool.
Imports DevExpress.XtraEditors.ImageEditor
Imports DevExpress.Utils.Svg

Public Class FiltersCommand
    Implements DevExpress.XtraEditors.ImageEditor.IGraphicCommand

    Public Overridable Sub Execute(ByVal editorControl As ImageEditorControl) Implements IGraphicCommand.Execute
        ' A new control is built on each call, so no tool state carries over from one run to the
        ' next.
        editorControl.SetActiveTool(New FiltersControl())
    End Sub

    Public Property Image As SvgImage Implements IGraphicCommand.Image

    Public Overridable ReadOnly Property ToolTip As String Implements IGraphicCommand.ToolTip
        Get
            Return "Filters"
        End Get
    End Property
End Class
