Namespace WatermarkDemo
    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
    Partial Class WatermarkToolControl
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
            Me.StackPanel1 = New DevExpress.Utils.Layout.StackPanel()
            Me.labelText = New DevExpress.XtraEditors.LabelControl()
            Me.tbText = New System.Windows.Forms.TextBox()
            Me.btnColor = New System.Windows.Forms.Button()
            Me.labelSize = New DevExpress.XtraEditors.LabelControl()
            Me.numSize = New System.Windows.Forms.NumericUpDown()
            Me.cbTiled = New System.Windows.Forms.CheckBox()
            CType(Me.StackPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.StackPanel1.SuspendLayout()
            CType(Me.numSize, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.SuspendLayout()
            '
            'StackPanel1
            '
            Me.StackPanel1.Controls.Add(Me.labelText)
            Me.StackPanel1.Controls.Add(Me.tbText)
            Me.StackPanel1.Controls.Add(Me.btnColor)
            Me.StackPanel1.Controls.Add(Me.labelSize)
            Me.StackPanel1.Controls.Add(Me.numSize)
            Me.StackPanel1.Controls.Add(Me.cbTiled)
            Me.StackPanel1.Dock = System.Windows.Forms.DockStyle.Fill
            Me.StackPanel1.Name = "StackPanel1"
            Me.StackPanel1.Size = New System.Drawing.Size(802, 49)
            Me.StackPanel1.TabIndex = 0
            '
            'labelText
            '
            Me.labelText.Margin = New System.Windows.Forms.Padding(3, 8, 0, 3)
            Me.labelText.Name = "labelText"
            Me.labelText.TabIndex = 0
            Me.labelText.Text = "Text:"
            '
            'tbText
            '
            Me.tbText.Name = "tbText"
            Me.tbText.Size = New System.Drawing.Size(160, 20)
            Me.tbText.TabIndex = 1
            Me.tbText.Text = "Copyright"
            '
            'btnColor
            '
            Me.btnColor.BackColor = System.Drawing.Color.LightBlue
            Me.btnColor.Name = "btnColor"
            Me.btnColor.Size = New System.Drawing.Size(75, 23)
            Me.btnColor.TabIndex = 2
            Me.btnColor.Text = "Colour..."
            Me.btnColor.UseVisualStyleBackColor = False
            '
            'labelSize
            '
            Me.labelSize.Margin = New System.Windows.Forms.Padding(3, 8, 0, 3)
            Me.labelSize.Name = "labelSize"
            Me.labelSize.TabIndex = 3
            Me.labelSize.Text = "Size:"
            '
            'numSize
            '
            Me.numSize.Maximum = New Decimal(New Integer() {200, 0, 0, 0})
            Me.numSize.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
            Me.numSize.Name = "numSize"
            Me.numSize.Size = New System.Drawing.Size(50, 20)
            Me.numSize.TabIndex = 4
            Me.numSize.Value = New Decimal(New Integer() {15, 0, 0, 0})
            '
            'cbTiled
            '
            Me.cbTiled.Checked = True
            Me.cbTiled.CheckState = System.Windows.Forms.CheckState.Checked
            Me.cbTiled.Name = "cbTiled"
            Me.cbTiled.TabIndex = 5
            Me.cbTiled.Text = "Tiled"
            '
            'WatermarkToolControl
            '
            Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
            Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
            Me.Controls.Add(Me.StackPanel1)
            Me.Name = "WatermarkToolControl"
            Me.Size = New System.Drawing.Size(802, 49)
            CType(Me.StackPanel1, System.ComponentModel.ISupportInitialize).EndInit()
            Me.StackPanel1.ResumeLayout(False)
            Me.StackPanel1.PerformLayout()
            CType(Me.numSize, System.ComponentModel.ISupportInitialize).EndInit()
            Me.ResumeLayout(False)

        End Sub

        Friend WithEvents StackPanel1 As DevExpress.Utils.Layout.StackPanel
        Private WithEvents labelText As DevExpress.XtraEditors.LabelControl
        Friend WithEvents tbText As System.Windows.Forms.TextBox
        Friend WithEvents btnColor As System.Windows.Forms.Button
        Private WithEvents labelSize As DevExpress.XtraEditors.LabelControl
        Friend WithEvents numSize As System.Windows.Forms.NumericUpDown
        Friend WithEvents cbTiled As System.Windows.Forms.CheckBox
    End Class
End Namespace
