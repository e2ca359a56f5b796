<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FiltersControl
    Inherits DevExpress.XtraEditors.XtraUserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New ComponentModel.Container()
        Dim resources As ComponentModel.ComponentResourceManager = New ComponentModel.ComponentResourceManager(GetType(FiltersControl))
        Me.StackPanel1 = New DevExpress.Utils.Layout.StackPanel()
        Me.labelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.ImageComboBoxEdit1 = New DevExpress.XtraEditors.ImageComboBoxEdit()
        Me.ImageCollection_Large = New DevExpress.Utils.ImageCollection(Me.components)
        Me.ImageCollection_Small = New DevExpress.Utils.ImageCollection(Me.components)
        CType(Me.StackPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StackPanel1.SuspendLayout()
        CType(Me.ImageComboBoxEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageCollection_Large, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageCollection_Small, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'StackPanel1
        '
        Me.StackPanel1.Controls.Add(Me.labelControl1)
        Me.StackPanel1.Controls.Add(Me.ImageComboBoxEdit1)
        Me.StackPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.StackPanel1.Location = New System.Drawing.Point(0, 0)
        Me.StackPanel1.Name = "StackPanel1"
        Me.StackPanel1.Size = New System.Drawing.Size(802, 49)
        Me.StackPanel1.TabIndex = 0
        '
        'labelControl1
        '
        Me.labelControl1.Location = New System.Drawing.Point(3, 18)
        Me.labelControl1.Margin = New System.Windows.Forms.Padding(3, 3, 0, 3)
        Me.labelControl1.Name = "labelControl1"
        Me.labelControl1.Size = New System.Drawing.Size(28, 13)
        Me.labelControl1.TabIndex = 4
        Me.labelControl1.Text = "Filter:"
        '
        'ImageComboBoxEdit1
        '
        Me.ImageComboBoxEdit1.Location = New System.Drawing.Point(34, 5)
        Me.ImageComboBoxEdit1.Name = "ImageComboBoxEdit1"
        Me.ImageComboBoxEdit1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.ImageComboBoxEdit1.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.ImageComboBoxItem() {New DevExpress.XtraEditors.Controls.ImageComboBoxItem("Normal", "Normal", 0), New DevExpress.XtraEditors.Controls.ImageComboBoxItem("Grayscale", "Grayscale", 1), New DevExpress.XtraEditors.Controls.ImageComboBoxItem("Sepia", "Sepia", 2), New DevExpress.XtraEditors.Controls.ImageComboBoxItem("Polaroid", "Polaroid", 3), New DevExpress.XtraEditors.Controls.ImageComboBoxItem("Negative", "Negative", 4), New DevExpress.XtraEditors.Controls.ImageComboBoxItem("Black & White", "Black & White", 5), New DevExpress.XtraEditors.Controls.ImageComboBoxItem("BGR", "BGR", 6), New DevExpress.XtraEditors.Controls.ImageComboBoxItem("GBR", "GBR", 7), New DevExpress.XtraEditors.Controls.ImageComboBoxItem("Red", "Red", 8), New DevExpress.XtraEditors.Controls.ImageComboBoxItem("Green", "Green", 9), New DevExpress.XtraEditors.Controls.ImageComboBoxItem("Blue", "Blue", 10)})
        Me.ImageComboBoxEdit1.Properties.LargeImages = Me.ImageCollection_Large
        Me.ImageComboBoxEdit1.Properties.SmallImages = Me.ImageCollection_Small
        Me.ImageComboBoxEdit1.Size = New System.Drawing.Size(157, 38)
        Me.ImageComboBoxEdit1.TabIndex = 5
        '
        'ImageCollection_Large
        '
        Me.ImageCollection_Large.ImageSize = New System.Drawing.Size(116, 87)
        Me.ImageCollection_Large.ImageStream = CType(resources.GetObject("ImageCollection_Large.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.ImageCollection_Large.Images.SetKeyName(0, "Normal.png")
        Me.ImageCollection_Large.Images.SetKeyName(1, "Grayscale.png")
        Me.ImageCollection_Large.Images.SetKeyName(2, "Sepia.png")
        Me.ImageCollection_Large.Images.SetKeyName(3, "Polaroid.png")
        Me.ImageCollection_Large.Images.SetKeyName(4, "Negative.png")
        Me.ImageCollection_Large.Images.SetKeyName(5, "Black and White.png")
        Me.ImageCollection_Large.Images.SetKeyName(6, "BGR.png")
        Me.ImageCollection_Large.Images.SetKeyName(7, "GBR.png")
        Me.ImageCollection_Large.Images.SetKeyName(8, "Red.png")
        Me.ImageCollection_Large.Images.SetKeyName(9, "Green.png")
        Me.ImageCollection_Large.Images.SetKeyName(10, "Blue.png")
        '
        'ImageCollection_Small
        '
        Me.ImageCollection_Small.ImageSize = New System.Drawing.Size(48, 36)
        Me.ImageCollection_Small.ImageStream = CType(resources.GetObject("ImageCollection_Small.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.ImageCollection_Small.Images.SetKeyName(0, "Normal_Small.png")
        Me.ImageCollection_Small.Images.SetKeyName(1, "Grayscale_Small.png")
        Me.ImageCollection_Small.Images.SetKeyName(2, "Sepia_Small.png")
        Me.ImageCollection_Small.Images.SetKeyName(3, "Polaroid_Small.png")
        Me.ImageCollection_Small.Images.SetKeyName(4, "Negative_Small.png")
        Me.ImageCollection_Small.Images.SetKeyName(5, "Black and White_Small.png")
        Me.ImageCollection_Small.Images.SetKeyName(6, "BGR_Small.png")
        Me.ImageCollection_Small.Images.SetKeyName(7, "GBR_Small.png")
        Me.ImageCollection_Small.Images.SetKeyName(8, "Red_Small.png")
        Me.ImageCollection_Small.Images.SetKeyName(9, "Green_Small.png")
        Me.ImageCollection_Small.Images.SetKeyName(10, "Blue_Small.png")
        '
        'FiltersControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.StackPanel1)
        Me.Name = "FiltersControl"
        Me.Size = New System.Drawing.Size(802, 49)
        CType(Me.StackPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StackPanel1.ResumeLayout(False)
        Me.StackPanel1.PerformLayout()
        CType(Me.ImageComboBoxEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageCollection_Large, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageCollection_Small, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents StackPanel1 As DevExpress.Utils.Layout.StackPanel
    Private WithEvents labelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents ImageCollection_Large As DevExpress.Utils.ImageCollection
    Friend WithEvents ImageCollection_Small As DevExpress.Utils.ImageCollection
    Friend WithEvents ImageComboBoxEdit1 As DevExpress.XtraEditors.ImageComboBoxEdit
End Class
