<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.ShellTreeView1 = New Jam.Shell.ShellTreeView()
        Me.ShellControlConnector1 = New Jam.Shell.ShellControlConnector()
        Me.ShellListView1 = New Jam.Shell.ShellListView()
        Me.PictureEdit1 = New DevExpress.XtraEditors.PictureEdit()
        Me.ShellComboBox1 = New Jam.Shell.ShellComboBox()
        Me.btnUpdateMetaData = New DevExpress.XtraEditors.SimpleButton()
        Me.btnShowOnMap = New DevExpress.XtraEditors.SimpleButton()
        Me.btnShowImageEditor = New DevExpress.XtraEditors.SimpleButton()
        Me.TreeList_MetaData = New DevExpress.XtraTreeList.TreeList()
        Me.svgImageCollection1 = New DevExpress.Utils.SvgImageCollection(Me.components)
        CType(Me.ShellTreeView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ShellListView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ShellComboBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TreeList_MetaData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.svgImageCollection1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ShellTreeView1
        '
        Me.ShellTreeView1.FileSystemOnly = True
        Me.ShellTreeView1.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.ShellTreeView1.ItemHeight = 24
        Me.ShellTreeView1.Location = New System.Drawing.Point(12, 12)
        Me.ShellTreeView1.MultipleRoots = Jam.Shell.MultipleRoots.Max
        Me.ShellTreeView1.Name = "ShellTreeView1"
        Me.ShellTreeView1.RootedAt = CType(255, Jam.Shell.ShellFolder)
        Me.ShellTreeView1.RootedAtFileSystemFolder = ""
        Me.ShellTreeView1.SelectedPath = "C:\Users\garmetro\Pictures"
        Me.ShellTreeView1.ShellControlConnector = Me.ShellControlConnector1
        Me.ShellTreeView1.ShowColorCompressed = System.Drawing.Color.Empty
        Me.ShellTreeView1.ShowColorEncrypted = System.Drawing.Color.Empty
        Me.ShellTreeView1.ShowRootLines = True
        Me.ShellTreeView1.Size = New System.Drawing.Size(269, 569)
        Me.ShellTreeView1.SpecialFolder = Jam.Shell.ShellFolder.MyPictures
        Me.ShellTreeView1.TabIndex = 0
        '
        'ShellControlConnector1
        '
        Me.ShellControlConnector1.Enabled = True
        '
        'ShellListView1
        '
        Me.ShellListView1.AutoSizeColumn = -1
        Me.ShellListView1.FileSystemOnly = True
        Me.ShellListView1.Filter = ""
        Me.ShellListView1.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.ShellListView1.Location = New System.Drawing.Point(287, 42)
        Me.ShellListView1.Name = "ShellListView1"
        Me.ShellListView1.Path = "C:\Users\garmetro\Pictures\"
        Me.ShellListView1.ShellControlConnector = Me.ShellControlConnector1
        Me.ShellListView1.ShowColorCompressed = System.Drawing.Color.Empty
        Me.ShellListView1.ShowColorEncrypted = System.Drawing.Color.Empty
        Me.ShellListView1.Size = New System.Drawing.Size(610, 539)
        Me.ShellListView1.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.ShellListView1.SpecialFolder = Jam.Shell.ShellFolder.MyPictures
        Me.ShellListView1.TabIndex = 1
        Me.ShellListView1.ThumbnailBorderColor = System.Drawing.Color.LightGray
        Me.ShellListView1.Thumbnails = True
        Me.ShellListView1.ThumbnailSize = New System.Drawing.Size(150, 150)
        Me.ShellListView1.UseCompatibleStateImageBehavior = False
        Me.ShellListView1.ViewState = Jam.Shell.ViewState.Thumbnails
        '
        'PictureEdit1
        '
        Me.PictureEdit1.Location = New System.Drawing.Point(903, 12)
        Me.PictureEdit1.Name = "PictureEdit1"
        Me.PictureEdit1.Properties.ShowCameraMenuItem = DevExpress.XtraEditors.Controls.CameraMenuItemVisibility.Auto
        Me.PictureEdit1.Size = New System.Drawing.Size(428, 256)
        Me.PictureEdit1.TabIndex = 2
        '
        'ShellComboBox1
        '
        Me.ShellComboBox1.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.ShellComboBox1.FormattingEnabled = True
        Me.ShellComboBox1.Location = New System.Drawing.Point(287, 12)
        Me.ShellComboBox1.Name = "ShellComboBox1"
        Me.ShellComboBox1.SelectedPath = "C:\Users\garmetro\Desktop"
        Me.ShellComboBox1.Size = New System.Drawing.Size(610, 24)
        Me.ShellComboBox1.TabIndex = 3
        '
        'btnUpdateMetaData
        '
        Me.btnUpdateMetaData.Enabled = False
        Me.btnUpdateMetaData.Location = New System.Drawing.Point(1213, 274)
        Me.btnUpdateMetaData.Name = "btnUpdateMetaData"
        Me.btnUpdateMetaData.Size = New System.Drawing.Size(118, 23)
        Me.btnUpdateMetaData.TabIndex = 12
        Me.btnUpdateMetaData.Text = "Update Details"
        '
        'btnShowOnMap
        '
        Me.btnShowOnMap.Enabled = False
        Me.btnShowOnMap.Location = New System.Drawing.Point(1058, 274)
        Me.btnShowOnMap.Name = "btnShowOnMap"
        Me.btnShowOnMap.Size = New System.Drawing.Size(118, 23)
        Me.btnShowOnMap.TabIndex = 11
        Me.btnShowOnMap.Text = "Show On Map"
        '
        'btnShowImageEditor
        '
        Me.btnShowImageEditor.Enabled = False
        Me.btnShowImageEditor.Location = New System.Drawing.Point(903, 274)
        Me.btnShowImageEditor.Name = "btnShowImageEditor"
        Me.btnShowImageEditor.Size = New System.Drawing.Size(118, 23)
        Me.btnShowImageEditor.TabIndex = 10
        Me.btnShowImageEditor.Text = "Show Image Editor"
        '
        'TreeList_MetaData
        '
        Me.TreeList_MetaData.Location = New System.Drawing.Point(903, 303)
        Me.TreeList_MetaData.Name = "TreeList_MetaData"
        Me.TreeList_MetaData.Size = New System.Drawing.Size(428, 278)
        Me.TreeList_MetaData.TabIndex = 13
        '
        'svgImageCollection1
        '
        Me.svgImageCollection1.Add("textwraptight", "image://svgimages/richedit/textwraptight.svg")
        Me.svgImageCollection1.Add("changetextcase", "image://svgimages/outlook inspired/changetextcase.svg")
        Me.svgImageCollection1.Add("colors", "image://svgimages/diagramicons/colors.svg")
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1345, 595)
        Me.Controls.Add(Me.TreeList_MetaData)
        Me.Controls.Add(Me.btnUpdateMetaData)
        Me.Controls.Add(Me.btnShowOnMap)
        Me.Controls.Add(Me.btnShowImageEditor)
        Me.Controls.Add(Me.ShellComboBox1)
        Me.Controls.Add(Me.PictureEdit1)
        Me.Controls.Add(Me.ShellListView1)
        Me.Controls.Add(Me.ShellTreeView1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.IconOptions.Image = CType(resources.GetObject("Form1.IconOptions.Image"), System.Drawing.Image)
        Me.MaximizeBox = False
        Me.Name = "Form1"
        Me.Text = "Image Explorer"
        CType(Me.ShellTreeView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ShellListView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ShellComboBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TreeList_MetaData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.svgImageCollection1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ShellTreeView1 As Jam.Shell.ShellTreeView
    Friend WithEvents ShellListView1 As Jam.Shell.ShellListView
    Friend WithEvents PictureEdit1 As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents ShellControlConnector1 As Jam.Shell.ShellControlConnector
    Friend WithEvents ShellComboBox1 As Jam.Shell.ShellComboBox

    Private WithEvents btnUpdateMetaData As DevExpress.XtraEditors.SimpleButton
    Private WithEvents btnShowOnMap As DevExpress.XtraEditors.SimpleButton
    Private WithEvents btnShowImageEditor As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents TreeList_MetaData As DevExpress.XtraTreeList.TreeList
    Private WithEvents svgImageCollection1 As DevExpress.Utils.SvgImageCollection
End Class
