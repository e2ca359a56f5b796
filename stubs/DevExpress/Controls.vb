' Stand-in for the DevExpress WinForms controls that Image Explorer uses (XtraEditors, Utils, XtraBars,
' XtraTreeList). It is not DevExpress: it is written from the project's calls, with only the members they
' use, on plain WinForms controls. The image editor is in ImageEditor.vb beside it.

Namespace DevExpress.Utils
    Public Enum DefaultBoolean
        [Default]
        [True]
        [False]
    End Enum

    Public Enum HorzAlignment
        [Default]
        Near
        Center
        Far
    End Enum

    Public Class AppearanceObject
        Public ReadOnly Property Options As New AppearanceOptions
        Public ReadOnly Property TextOptions As TextOptions

        Friend Sub New(owner As Label)
            TextOptions = New TextOptions(Me, owner)
        End Sub
    End Class

    Public Class AppearanceOptions
        Public Property UseTextOptions As Boolean
    End Class

    Public Class TextOptions
        Private ReadOnly appearance As AppearanceObject
        Private ReadOnly owner As Label
        Private alignment As HorzAlignment

        Friend Sub New(appearance As AppearanceObject, owner As Label)
            Me.appearance = appearance
            Me.owner = owner
        End Sub

        ''' <summary>Aligns the label's text when Options.UseTextOptions is set.</summary>
        Public Property HAlignment As HorzAlignment
            Get
                Return alignment
            End Get
            Set(value As HorzAlignment)
                ' The alignment reaches the label only if UseTextOptions is already set at this
                ' moment. Setting UseTextOptions afterwards leaves the label's alignment unchanged
                ' here, unlike DevExpress, which checks the option when it paints.
                alignment = value
                If appearance.Options.UseTextOptions Then
                    owner.TextAlign = If(value = HorzAlignment.Far, ContentAlignment.TopRight, If(value = HorzAlignment.Center, ContentAlignment.TopCenter, ContentAlignment.TopLeft))
                End If
            End Set
        End Property
    End Class

    ''' <summary>The images of an ImageCollection as a resx holds them: one PNG strip of equal images.</summary>
    <TypeConverter(GetType(ImageCollectionStreamerConverter))>
    Public Class ImageCollectionStreamer
        Public Property Strip As Image
    End Class

    Public Class ImageCollectionStreamerConverter
        Inherits TypeConverter

        Public Overrides Function CanConvertFrom(context As ITypeDescriptorContext, sourceType As Type) As Boolean
            Return sourceType Is GetType(Byte())
        End Function

        Public Overrides Function ConvertFrom(context As ITypeDescriptorContext, culture As Globalization.CultureInfo, value As Object) As Object
            Return New ImageCollectionStreamer With {.Strip = Image.FromStream(New MemoryStream(CType(value, Byte())))}
        End Function
    End Class

    Public Class ImageCollection
        Inherits Component
        Implements ISupportInitialize

        Private ReadOnly list As New ImageList With {.ColorDepth = ColorDepth.Depth32Bit}

        Public Sub New(container As IContainer)
            container.Add(Me)
        End Sub

        Public Property ImageSize As Size
            Get
                Return list.ImageSize
            End Get
            Set(value As Size)
                list.ImageSize = value
            End Set
        End Property

        ''' <summary>Cuts the strip into images of ImageSize.</summary>
        Public WriteOnly Property ImageStream As ImageCollectionStreamer
            Set(value As ImageCollectionStreamer)
                list.Images.AddStrip(value.Strip)
            End Set
        End Property

        Public ReadOnly Property Images As ImageList.ImageCollection
            Get
                Return list.Images
            End Get
        End Property

        Private Sub Init() Implements ISupportInitialize.BeginInit, ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>Named SVG images; the art itself is not rendered.</summary>
    Public Class SvgImageCollection
        Inherits List(Of Svg.SvgImage)
        Implements ISupportInitialize

        Public Sub New(container As IContainer)
        End Sub

        Public Overloads Sub Add(name As String, uri As String)
            Add(New Svg.SvgImage With {.Name = name, .Uri = uri})
        End Sub

        Private Sub Init() Implements ISupportInitialize.BeginInit, ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace

Namespace DevExpress.Utils.Svg
    Public Class SvgImage
        Public Property Name As String
        Public Property Uri As String
    End Class
End Namespace

Namespace DevExpress.Utils.Layout
    ''' <summary>Lays its children out in a row.</summary>
    Public Class StackPanel
        Inherits FlowLayoutPanel
        Implements ISupportInitialize

        Public Sub New()
            WrapContents = False
        End Sub

        Private Sub Init() Implements ISupportInitialize.BeginInit, ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace

Namespace DevExpress.XtraBars
    Public Class BarManager
        Inherits Component
    End Class
End Namespace

Namespace DevExpress.XtraEditors.Controls
    Public Enum ButtonPredefines
        Combo
    End Enum

    Public Enum CameraMenuItemVisibility
        Auto
        Always
    End Enum

    ''' <summary>
    ''' Only Clip and Zoom exist here, and Clip maps to PictureBoxSizeMode.Normal; DevExpress
    ''' PictureSizeMode also has other modes such as Stretch and Squeeze.
    ''' </summary>
    Public Enum PictureSizeMode
        Clip
        Zoom
    End Enum

    Public Class EditorButton
        Public ReadOnly Property Kind As ButtonPredefines

        Public Sub New(kind As ButtonPredefines)
            Me.Kind = kind
        End Sub
    End Class

    Public Class ImageComboBoxItem
        Public ReadOnly Property Description As String
        Public ReadOnly Property Value As Object
        Public ReadOnly Property ImageIndex As Integer

        Public Sub New(description As String, value As Object, imageIndex As Integer)
            Me.Description = description
            Me.Value = value
            Me.ImageIndex = imageIndex
        End Sub

        Public Overrides Function ToString() As String
            Return Description
        End Function
    End Class
End Namespace

Namespace DevExpress.XtraEditors.Repository
    Public Class RepositoryItem
        Implements ISupportInitialize

        Private Sub Init() Implements ISupportInitialize.BeginInit, ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class RepositoryItemImageComboBox
        Inherits RepositoryItem

        Public ReadOnly Property Items As ComboBox.ObjectCollection
        Public ReadOnly Property Buttons As New List(Of Controls.EditorButton)
        Public Property SmallImages As Utils.ImageCollection
        Public Property LargeImages As Utils.ImageCollection

        Friend Sub New(items As ComboBox.ObjectCollection)
            Me.Items = items
        End Sub
    End Class

    Public Class RepositoryItemPictureEdit
        Inherits RepositoryItem

        Private ReadOnly owner As PictureEdit
        Public Property ShowEditMenuItem As Utils.DefaultBoolean
        Public Property ShowZoomSubMenu As Utils.DefaultBoolean
        Public Property ShowCameraMenuItem As Controls.CameraMenuItemVisibility
        Public ReadOnly Property Caption As New PictureCaption

        Friend Sub New(owner As PictureEdit)
            Me.owner = owner
            AddHandler Caption.Changed, Sub() owner.Invalidate()
        End Sub

        Public Property SizeMode As Controls.PictureSizeMode
            Get
                Return If(owner.SizeMode = PictureBoxSizeMode.Zoom, Controls.PictureSizeMode.Zoom, Controls.PictureSizeMode.Clip)
            End Get
            Set(value As Controls.PictureSizeMode)
                owner.SizeMode = If(value = Controls.PictureSizeMode.Zoom, PictureBoxSizeMode.Zoom, PictureBoxSizeMode.Normal)
            End Set
        End Property
    End Class

    ''' <summary>Text drawn over the picture.</summary>
    Public Class PictureCaption
        Private value As String = ""
        Friend Event Changed As EventHandler

        Public Property Text As String
            Get
                Return value
            End Get
            Set(text As String)
                value = text
                RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property
    End Class
End Namespace

Namespace DevExpress.XtraEditors
    Public Class XtraForm
        Inherits Form

        Public ReadOnly Property IconOptions As New FormIconOptions(Me)
    End Class

    Public Class FormIconOptions
        Private ReadOnly form As Form
        Private picture As Image

        Friend Sub New(form As Form)
            Me.form = form
        End Sub

        ''' <summary>Also the window's icon.</summary>
        Public Property Image As Image
            Get
                Return picture
            End Get
            Set(value As Image)
                picture = value
                form.Icon = Icon.FromHandle(New Bitmap(value).GetHicon())
            End Set
        End Property
    End Class

    Public Class XtraUserControl
        Inherits UserControl
    End Class

    Public Class SimpleButton
        Inherits Button
    End Class

    Public Class LabelControl
        Inherits Label

        Public ReadOnly Property Appearance As Utils.AppearanceObject

        Public Sub New()
            AutoSize = True
            Appearance = New Utils.AppearanceObject(Me)
        End Sub
    End Class

    Public Class TextEdit
        Inherits TextBox

        Public ReadOnly Property Properties As New Repository.RepositoryItem
    End Class

    ''' <summary>A drop-down list of ImageComboBoxItem, each drawn with its small image.</summary>
    Public Class ImageComboBoxEdit
        Inherits ComboBox

        Public ReadOnly Property Properties As Repository.RepositoryItemImageComboBox
        Public Event EditValueChanged As EventHandler

        Public Sub New()
            Properties = New Repository.RepositoryItemImageComboBox(Items)
            DropDownStyle = ComboBoxStyle.DropDownList
            DrawMode = DrawMode.OwnerDrawVariable
        End Sub

        ''' <summary>The chosen item's value.</summary>
        Public ReadOnly Property EditValue As Object
            Get
                ' EditValue can only be read in this stub, and it is Nothing when no item is
                ' chosen, unlike DevExpress, where EditValue can also be set to select an item.
                Return CType(SelectedItem, XtraEditors.Controls.ImageComboBoxItem)?.Value
            End Get
        End Property

        Protected Overrides Sub OnSelectedIndexChanged(e As EventArgs)
            MyBase.OnSelectedIndexChanged(e)
            RaiseEvent EditValueChanged(Me, e)
        End Sub

        Protected Overrides Sub OnMeasureItem(e As MeasureItemEventArgs)
            e.ItemHeight = Math.Max(Font.Height, If(Properties.SmallImages?.ImageSize.Height, 0))
        End Sub

        Protected Overrides Sub OnDrawItem(e As DrawItemEventArgs)
            e.DrawBackground()
            If e.Index < 0 Then Return
            Dim item = CType(Items(e.Index), XtraEditors.Controls.ImageComboBoxItem)
            Dim x = e.Bounds.X
            Dim images = Properties.SmallImages
            If images IsNot Nothing AndAlso item.ImageIndex < images.Images.Count Then
                e.Graphics.DrawImage(images.Images(item.ImageIndex), x, e.Bounds.Y)
                x += images.ImageSize.Width + 2
            End If
            TextRenderer.DrawText(e.Graphics, item.Description, e.Font, New Point(x, e.Bounds.Y), e.ForeColor, TextFormatFlags.NoPrefix)
        End Sub
    End Class

    ''' <summary>
    ''' A PictureBox with a caption drawn over the picture, a zoom, and the context menu that Properties
    ''' turns on.
    ''' </summary>
    Partial Public Class PictureEdit
        Inherits PictureBox

        Public ReadOnly Property Properties As Repository.RepositoryItemPictureEdit
        ''' <summary>
        ''' MenuManager is stored and never read in this stub; the context menu is always a plain
        ''' ContextMenuStrip.
        ''' </summary>
        Public Property MenuManager As Object
        ' 0 fits the picture as SizeMode says; any other value is a scale.
        Private zoom As Single

        Public Sub New()
            Properties = New Repository.RepositoryItemPictureEdit(Me)
            ContextMenuStrip = New ContextMenuStrip()
            AddHandler ContextMenuStrip.Opening, AddressOf BuildMenu
        End Sub

        ''' <summary>
        ''' Setting a value that is not an Image throws InvalidCastException from CType in this
        ''' stub, unlike DevExpress PictureEdit, which also accepts a byte array as EditValue.
        ''' </summary>
        Public Property EditValue As Object
            Get
                Return Image
            End Get
            Set(value As Object)
                Image = CType(value, Image)
            End Set
        End Property

        Private Sub BuildMenu(sender As Object, e As CancelEventArgs)
            Dim items = ContextMenuStrip.Items
            items.Clear()
            If Properties.ShowEditMenuItem = Utils.DefaultBoolean.True Then
                items.Add("Edit", Nothing, Sub() ShowImageEditorDialog())
            End If
            If Properties.ShowZoomSubMenu = Utils.DefaultBoolean.True Then
                items.Add(New ToolStripMenuItem("Zoom", Nothing,
                    New ToolStripMenuItem("Zoom In", Nothing, Sub() SetZoom(1.25F)),
                    New ToolStripMenuItem("Zoom Out", Nothing, Sub() SetZoom(0.8F)),
                    New ToolStripMenuItem("Fit", Nothing, Sub() SetZoom(0))))
            End If
            ' No camera device is rebuilt here, so Auto, which shows the item only when one is found, hides it.
            If Properties.ShowCameraMenuItem = XtraEditors.Controls.CameraMenuItemVisibility.Always Then
                items.Add("Take Picture from Camera", Nothing, Sub() MessageBox.Show(Me, "No camera device was found.", "Take Picture from Camera"))
            End If
            e.Cancel = items.Count = 0
        End Sub

        Private Sub SetZoom(factor As Single)
            If Image Is Nothing Then Return
            If zoom = 0 Then zoom = Math.Min(Width / Image.Width, Height / Image.Height)
            zoom *= factor
            Invalidate()
        End Sub

        Protected Overrides Sub OnPaint(pe As PaintEventArgs)
            If zoom = 0 OrElse Image Is Nothing Then
                MyBase.OnPaint(pe)
            Else
                Dim width = Image.Width * zoom, height = Image.Height * zoom
                pe.Graphics.DrawImage(Image, (Me.Width - width) / 2, (Me.Height - height) / 2, width, height)
            End If
            TextRenderer.DrawText(pe.Graphics, Properties.Caption.Text, Font, New Point(4, 4), ForeColor)
        End Sub
    End Class
End Namespace

Namespace DevExpress.XtraTreeList
    ''' <summary>A tree of one-column nodes that the user can't edit.</summary>
    Public Class TreeList
        Inherits TreeView
        Implements ISupportInitialize

        ''' <summary>
        ''' Columns and the three Options objects only hold values; nothing in this stub reads them,
        ''' while DevExpress TreeList applies them to its display, editing and selection.
        ''' </summary>
        Public ReadOnly Property Columns As New TreeListColumnCollection
        Public ReadOnly Property OptionsView As New TreeListOptionsView
        Public ReadOnly Property OptionsBehavior As New TreeListOptionsBehavior
        Public ReadOnly Property OptionsSelection As New TreeListOptionsSelection

        Public Sub ClearNodes()
            Nodes.Clear()
        End Sub

        ''' <summary>Shows the first value; with no parent the node is a top-level one.</summary>
        Public Function AppendNode(values As Object(), parentNode As XtraTreeList.Nodes.TreeListNode) As XtraTreeList.Nodes.TreeListNode
            Dim node As New XtraTreeList.Nodes.TreeListNode(CStr(values(0)))
            If parentNode Is Nothing Then Nodes.Add(node) Else parentNode.Nodes.Add(node)
            Return node
        End Function

        Private Sub Init() Implements ISupportInitialize.BeginInit, ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class TreeListColumn
        Public Property VisibleIndex As Integer = -1
    End Class

    Public Class TreeListColumnCollection
        Inherits List(Of TreeListColumn)

        Public Overloads Function Add() As TreeListColumn
            Dim column As New TreeListColumn
            Add(column)
            Return column
        End Function
    End Class

    Public Class TreeListOptionsView
        Public Property ShowIndicator As Boolean = True
        Public Property ShowColumns As Boolean = True
    End Class

    Public Class TreeListOptionsBehavior
        Public Property [ReadOnly] As Boolean
        Public Property Editable As Boolean = True
    End Class

    Public Class TreeListOptionsSelection
        Public Property EnableAppearanceFocusedCell As Boolean = True
        Public Property EnableAppearanceFocusedRow As Boolean = True
    End Class
End Namespace

Namespace DevExpress.XtraTreeList.Nodes
    Public Class TreeListNode
        Inherits TreeNode

        Friend Sub New(text As String)
            MyBase.New(text)
        End Sub
    End Class
End Namespace
