<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BrushToHeightmap
    Inherits System.Windows.Forms.Form

    'Form überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.tbBrush = New System.Windows.Forms.TextBox()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.btnSaveHeightmap = New System.Windows.Forms.Button()
        Me.pbHeightMap = New System.Windows.Forms.PictureBox()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.btnSaveVismap = New System.Windows.Forms.Button()
        Me.pbVisMap = New System.Windows.Forms.PictureBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.nuCellSize = New System.Windows.Forms.NumericUpDown()
        Me.rbRangeNormal = New System.Windows.Forms.RadioButton()
        Me.rbRangeTransform = New System.Windows.Forms.RadioButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.nuRangeMax = New System.Windows.Forms.NumericUpDown()
        Me.nuRangeMin = New System.Windows.Forms.NumericUpDown()
        Me.btnRender = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.rbLowerSurfs = New System.Windows.Forms.RadioButton()
        Me.rbUpperSurfs = New System.Windows.Forms.RadioButton()
        Me.SaveBmpDlg = New System.Windows.Forms.SaveFileDialog()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.btnSaveTexMap = New System.Windows.Forms.Button()
        Me.pbTexMap = New System.Windows.Forms.PictureBox()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.pbHeightMap, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        CType(Me.pbVisMap, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nuCellSize, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.nuRangeMax, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nuRangeMin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        CType(Me.pbTexMap, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(37, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Brush:"
        '
        'tbBrush
        '
        Me.tbBrush.Location = New System.Drawing.Point(55, 12)
        Me.tbBrush.Name = "tbBrush"
        Me.tbBrush.ReadOnly = True
        Me.tbBrush.Size = New System.Drawing.Size(94, 20)
        Me.tbBrush.TabIndex = 1
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Location = New System.Drawing.Point(155, 12)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(346, 323)
        Me.TabControl1.TabIndex = 2
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.btnSaveHeightmap)
        Me.TabPage1.Controls.Add(Me.pbHeightMap)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(338, 297)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Height map"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'btnSaveHeightmap
        '
        Me.btnSaveHeightmap.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnSaveHeightmap.Location = New System.Drawing.Point(0, 274)
        Me.btnSaveHeightmap.Name = "btnSaveHeightmap"
        Me.btnSaveHeightmap.Size = New System.Drawing.Size(75, 23)
        Me.btnSaveHeightmap.TabIndex = 1
        Me.btnSaveHeightmap.Text = "Save"
        Me.btnSaveHeightmap.UseVisualStyleBackColor = True
        '
        'pbHeightMap
        '
        Me.pbHeightMap.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbHeightMap.Location = New System.Drawing.Point(0, 0)
        Me.pbHeightMap.Name = "pbHeightMap"
        Me.pbHeightMap.Size = New System.Drawing.Size(338, 268)
        Me.pbHeightMap.TabIndex = 0
        Me.pbHeightMap.TabStop = False
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.btnSaveVismap)
        Me.TabPage2.Controls.Add(Me.pbVisMap)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(338, 297)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Visibility map"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'btnSaveVismap
        '
        Me.btnSaveVismap.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnSaveVismap.Location = New System.Drawing.Point(0, 274)
        Me.btnSaveVismap.Name = "btnSaveVismap"
        Me.btnSaveVismap.Size = New System.Drawing.Size(75, 23)
        Me.btnSaveVismap.TabIndex = 3
        Me.btnSaveVismap.Text = "Save"
        Me.btnSaveVismap.UseVisualStyleBackColor = True
        '
        'pbVisMap
        '
        Me.pbVisMap.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbVisMap.Location = New System.Drawing.Point(0, 0)
        Me.pbVisMap.Name = "pbVisMap"
        Me.pbVisMap.Size = New System.Drawing.Size(338, 268)
        Me.pbVisMap.TabIndex = 2
        Me.pbVisMap.TabStop = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 50)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(46, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "1 pixel ="
        '
        'nuCellSize
        '
        Me.nuCellSize.Location = New System.Drawing.Point(64, 48)
        Me.nuCellSize.Maximum = New Decimal(New Integer() {65536, 0, 0, 0})
        Me.nuCellSize.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nuCellSize.Name = "nuCellSize"
        Me.nuCellSize.Size = New System.Drawing.Size(42, 20)
        Me.nuCellSize.TabIndex = 4
        Me.nuCellSize.Value = New Decimal(New Integer() {64, 0, 0, 0})
        '
        'rbRangeNormal
        '
        Me.rbRangeNormal.AutoSize = True
        Me.rbRangeNormal.Checked = True
        Me.rbRangeNormal.Location = New System.Drawing.Point(6, 19)
        Me.rbRangeNormal.Name = "rbRangeNormal"
        Me.rbRangeNormal.Size = New System.Drawing.Size(71, 17)
        Me.rbRangeNormal.TabIndex = 5
        Me.rbRangeNormal.TabStop = True
        Me.rbRangeNormal.Text = "Normalize"
        Me.rbRangeNormal.UseVisualStyleBackColor = True
        '
        'rbRangeTransform
        '
        Me.rbRangeTransform.AutoSize = True
        Me.rbRangeTransform.Location = New System.Drawing.Point(6, 42)
        Me.rbRangeTransform.Name = "rbRangeTransform"
        Me.rbRangeTransform.Size = New System.Drawing.Size(72, 17)
        Me.rbRangeTransform.TabIndex = 6
        Me.rbRangeTransform.Text = "Transform"
        Me.rbRangeTransform.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.nuRangeMax)
        Me.GroupBox1.Controls.Add(Me.nuRangeMin)
        Me.GroupBox1.Controls.Add(Me.rbRangeNormal)
        Me.GroupBox1.Controls.Add(Me.rbRangeTransform)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 154)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(137, 123)
        Me.GroupBox1.TabIndex = 7
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Range"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(96, 93)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(37, 13)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "-> 255"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(96, 67)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(25, 13)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "-> 0"
        '
        'nuRangeMax
        '
        Me.nuRangeMax.DecimalPlaces = 6
        Me.nuRangeMax.Location = New System.Drawing.Point(10, 91)
        Me.nuRangeMax.Maximum = New Decimal(New Integer() {65536, 0, 0, 0})
        Me.nuRangeMax.Minimum = New Decimal(New Integer() {65536, 0, 0, -2147483648})
        Me.nuRangeMax.Name = "nuRangeMax"
        Me.nuRangeMax.Size = New System.Drawing.Size(80, 20)
        Me.nuRangeMax.TabIndex = 7
        '
        'nuRangeMin
        '
        Me.nuRangeMin.DecimalPlaces = 6
        Me.nuRangeMin.Location = New System.Drawing.Point(10, 65)
        Me.nuRangeMin.Maximum = New Decimal(New Integer() {65536, 0, 0, 0})
        Me.nuRangeMin.Minimum = New Decimal(New Integer() {65536, 0, 0, -2147483648})
        Me.nuRangeMin.Name = "nuRangeMin"
        Me.nuRangeMin.Size = New System.Drawing.Size(80, 20)
        Me.nuRangeMin.TabIndex = 7
        '
        'btnRender
        '
        Me.btnRender.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnRender.Location = New System.Drawing.Point(12, 308)
        Me.btnRender.Name = "btnRender"
        Me.btnRender.Size = New System.Drawing.Size(75, 23)
        Me.btnRender.TabIndex = 8
        Me.btnRender.Text = "Render"
        Me.btnRender.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.rbLowerSurfs)
        Me.GroupBox2.Controls.Add(Me.rbUpperSurfs)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 79)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(137, 69)
        Me.GroupBox2.TabIndex = 9
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "From surfaces..."
        '
        'rbLowerSurfs
        '
        Me.rbLowerSurfs.AutoSize = True
        Me.rbLowerSurfs.Checked = True
        Me.rbLowerSurfs.Location = New System.Drawing.Point(10, 42)
        Me.rbLowerSurfs.Name = "rbLowerSurfs"
        Me.rbLowerSurfs.Size = New System.Drawing.Size(121, 17)
        Me.rbLowerSurfs.TabIndex = 0
        Me.rbLowerSurfs.TabStop = True
        Me.rbLowerSurfs.Text = "Lower (for subtracts)"
        Me.rbLowerSurfs.UseVisualStyleBackColor = True
        '
        'rbUpperSurfs
        '
        Me.rbUpperSurfs.AutoSize = True
        Me.rbUpperSurfs.Location = New System.Drawing.Point(10, 19)
        Me.rbUpperSurfs.Name = "rbUpperSurfs"
        Me.rbUpperSurfs.Size = New System.Drawing.Size(101, 17)
        Me.rbUpperSurfs.TabIndex = 0
        Me.rbUpperSurfs.Text = "Upper (for adds)"
        Me.rbUpperSurfs.UseVisualStyleBackColor = True
        '
        'SaveBmpDlg
        '
        Me.SaveBmpDlg.Filter = "PNG files|*.png"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(114, 50)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(19, 13)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "uu"
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.btnSaveTexMap)
        Me.TabPage3.Controls.Add(Me.pbTexMap)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(338, 297)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Texture map"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'btnSaveTexMap
        '
        Me.btnSaveTexMap.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnSaveTexMap.Location = New System.Drawing.Point(0, 274)
        Me.btnSaveTexMap.Name = "btnSaveTexMap"
        Me.btnSaveTexMap.Size = New System.Drawing.Size(75, 23)
        Me.btnSaveTexMap.TabIndex = 5
        Me.btnSaveTexMap.Text = "Save"
        Me.btnSaveTexMap.UseVisualStyleBackColor = True
        '
        'pbTexMap
        '
        Me.pbTexMap.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbTexMap.Location = New System.Drawing.Point(0, 0)
        Me.pbTexMap.Name = "pbTexMap"
        Me.pbTexMap.Size = New System.Drawing.Size(338, 268)
        Me.pbTexMap.TabIndex = 4
        Me.pbTexMap.TabStop = False
        '
        'BrushToHeightmap
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(513, 348)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.btnRender)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.nuCellSize)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.tbBrush)
        Me.Controls.Add(Me.Label1)
        Me.Name = "BrushToHeightmap"
        Me.Text = "Brush to heightmap"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        CType(Me.pbHeightMap, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        CType(Me.pbVisMap, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nuCellSize, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.nuRangeMax, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nuRangeMin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        CType(Me.pbTexMap, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents tbBrush As System.Windows.Forms.TextBox
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents nuCellSize As System.Windows.Forms.NumericUpDown
    Friend WithEvents rbRangeNormal As System.Windows.Forms.RadioButton
    Friend WithEvents rbRangeTransform As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents nuRangeMax As System.Windows.Forms.NumericUpDown
    Friend WithEvents nuRangeMin As System.Windows.Forms.NumericUpDown
    Friend WithEvents btnSaveHeightmap As System.Windows.Forms.Button
    Friend WithEvents pbHeightMap As System.Windows.Forms.PictureBox
    Friend WithEvents btnSaveVismap As System.Windows.Forms.Button
    Friend WithEvents pbVisMap As System.Windows.Forms.PictureBox
    Friend WithEvents btnRender As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents rbLowerSurfs As System.Windows.Forms.RadioButton
    Friend WithEvents rbUpperSurfs As System.Windows.Forms.RadioButton
    Friend WithEvents SaveBmpDlg As System.Windows.Forms.SaveFileDialog
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents btnSaveTexMap As System.Windows.Forms.Button
    Friend WithEvents pbTexMap As System.Windows.Forms.PictureBox

End Class
