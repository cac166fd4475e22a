Namespace WordAddIn1
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class yanse
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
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

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim ListViewItem1 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New System.Windows.Forms.ListViewItem.ListViewSubItem() {New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, "选择区域1", System.Drawing.SystemColors.WindowText, System.Drawing.SystemColors.Window, New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))), New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, String.Empty, System.Drawing.SystemColors.WindowText, System.Drawing.Color.White, New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))), New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, String.Empty, System.Drawing.SystemColors.WindowText, System.Drawing.SystemColors.WindowText, New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte)))}, -1)
        Dim ListViewItem2 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New System.Windows.Forms.ListViewItem.ListViewSubItem() {New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, "选择区域2"), New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, String.Empty, System.Drawing.SystemColors.WindowText, System.Drawing.Color.White, New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))), New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, String.Empty, System.Drawing.SystemColors.WindowText, System.Drawing.Color.Gray, New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte)))}, -1)
        Dim ListViewItem3 As System.Windows.Forms.ListViewItem = New System.Windows.Forms.ListViewItem(New System.Windows.Forms.ListViewItem.ListViewSubItem() {New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, "修订前"), New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, String.Empty), New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, String.Empty, System.Drawing.SystemColors.WindowText, System.Drawing.Color.Silver, New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte)))}, -1)
        Me.ColorPicker = New System.Windows.Forms.ColorDialog()
        Me.SwatchImages = New System.Windows.Forms.ImageList(Me.components)
        Me.RegionList = New System.Windows.Forms.ListView()
        Me.AddColorButton = New System.Windows.Forms.Button()
        Me.ColorCheck = New System.Windows.Forms.CheckBox()
        Me.ApplyColorButton = New System.Windows.Forms.Button()
        Me.MoveUpButton = New System.Windows.Forms.Button()
        Me.MoveDownButton = New System.Windows.Forms.Button()
        Me.DeleteButton = New System.Windows.Forms.Button()
        Me.SaveButton = New System.Windows.Forms.Button()
        Me.ResetButton = New System.Windows.Forms.Button()
        Me.WhiteSwatch = New System.Windows.Forms.Label()
        Me.RedSwatch = New System.Windows.Forms.Label()
        Me.SwatchGroup = New System.Windows.Forms.GroupBox()
        Me.PrimaryLabel = New System.Windows.Forms.Label()
        Me.SecondaryLabel = New System.Windows.Forms.Label()
        Me.SecondCheck = New System.Windows.Forms.CheckBox()
        Me.OptionsGroup = New System.Windows.Forms.GroupBox()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.SwatchGroup.SuspendLayout()
        Me.OptionsGroup.SuspendLayout()
        Me.SuspendLayout()
        '
        'ColorPicker
        '
        Me.ColorPicker.Color = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        '
        'SwatchImages
        '
        Me.SwatchImages.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.SwatchImages.ImageSize = New System.Drawing.Size(16, 16)
        Me.SwatchImages.TransparentColor = System.Drawing.Color.Transparent
        '
        'RegionList
        '
        Me.RegionList.AllowColumnReorder = True
        Me.RegionList.AllowDrop = True
        Me.RegionList.FullRowSelect = True
        Me.RegionList.GridLines = True
        Me.RegionList.HideSelection = False
        ListViewItem1.UseItemStyleForSubItems = False
        ListViewItem2.UseItemStyleForSubItems = False
        ListViewItem3.UseItemStyleForSubItems = False
        Me.RegionList.Items.AddRange(New System.Windows.Forms.ListViewItem() {ListViewItem1, ListViewItem2, ListViewItem3})
        Me.RegionList.Location = New System.Drawing.Point(55, 80)
        Me.RegionList.Name = "listView1"
        Me.RegionList.Size = New System.Drawing.Size(282, 276)
        Me.RegionList.TabIndex = 0
        Me.RegionList.UseCompatibleStateImageBehavior = False
        '
        'AddColorButton
        '
        Me.AddColorButton.Location = New System.Drawing.Point(28, 25)
        Me.AddColorButton.Name = "btnSetColor"
        Me.AddColorButton.Size = New System.Drawing.Size(199, 30)
        Me.AddColorButton.TabIndex = 1
        Me.AddColorButton.Text = "添加区域"
        Me.AddColorButton.UseVisualStyleBackColor = True
        '
        'ColorCheck
        '
        Me.ColorCheck.AutoSize = True
        Me.ColorCheck.Location = New System.Drawing.Point(490, 118)
        Me.ColorCheck.Name = "checkBox1"
        Me.ColorCheck.Size = New System.Drawing.Size(96, 16)
        Me.ColorCheck.TabIndex = 2
        Me.ColorCheck.Text = "开启当前设置"
        Me.ColorCheck.UseVisualStyleBackColor = True
        '
        'ApplyColorButton
        '
        Me.ApplyColorButton.Location = New System.Drawing.Point(270, 25)
        Me.ApplyColorButton.Name = "btnSetFont"
        Me.ApplyColorButton.Size = New System.Drawing.Size(199, 30)
        Me.ApplyColorButton.TabIndex = 3
        Me.ApplyColorButton.Text = "设置字体颜色"
        Me.ApplyColorButton.UseVisualStyleBackColor = True
        '
        'MoveUpButton
        '
        Me.MoveUpButton.Location = New System.Drawing.Point(358, 157)
        Me.MoveUpButton.Name = "btnUp"
        Me.MoveUpButton.Size = New System.Drawing.Size(59, 23)
        Me.MoveUpButton.TabIndex = 4
        Me.MoveUpButton.Text = "上移"
        Me.MoveUpButton.UseVisualStyleBackColor = True
        '
        'MoveDownButton
        '
        Me.MoveDownButton.Location = New System.Drawing.Point(358, 216)
        Me.MoveDownButton.Name = "btnDown"
        Me.MoveDownButton.Size = New System.Drawing.Size(59, 23)
        Me.MoveDownButton.TabIndex = 5
        Me.MoveDownButton.Text = "下移"
        Me.MoveDownButton.UseVisualStyleBackColor = True
        '
        'DeleteButton
        '
        Me.DeleteButton.Location = New System.Drawing.Point(503, 25)
        Me.DeleteButton.Name = "btnDelete"
        Me.DeleteButton.Size = New System.Drawing.Size(199, 30)
        Me.DeleteButton.TabIndex = 6
        Me.DeleteButton.Text = "删除区域"
        Me.DeleteButton.UseVisualStyleBackColor = True
        '
        'SaveButton
        '
        Me.SaveButton.Location = New System.Drawing.Point(250, 380)
        Me.SaveButton.Name = "btnSave"
        Me.SaveButton.Size = New System.Drawing.Size(75, 23)
        Me.SaveButton.TabIndex = 9
        Me.SaveButton.Text = "保存设置"
        Me.SaveButton.UseVisualStyleBackColor = True
        '
        'ResetButton
        '
        Me.ResetButton.Location = New System.Drawing.Point(87, 380)
        Me.ResetButton.Name = "btnReset"
        Me.ResetButton.Size = New System.Drawing.Size(75, 23)
        Me.ResetButton.TabIndex = 10
        Me.ResetButton.Text = "恢复默认"
        Me.ResetButton.UseVisualStyleBackColor = True
        '
        'WhiteSwatch
        '
        Me.WhiteSwatch.AutoSize = True
        Me.WhiteSwatch.BackColor = System.Drawing.Color.White
        Me.WhiteSwatch.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.WhiteSwatch.Location = New System.Drawing.Point(103, 47)
        Me.WhiteSwatch.Name = "labelPreRv"
        Me.WhiteSwatch.Size = New System.Drawing.Size(55, 14)
        Me.WhiteSwatch.TabIndex = 11
        Me.WhiteSwatch.Text = "修订前"
        '
        'RedSwatch
        '
        Me.RedSwatch.AutoSize = True
        Me.RedSwatch.BackColor = System.Drawing.Color.Red
        Me.RedSwatch.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.RedSwatch.Location = New System.Drawing.Point(103, 76)
        Me.RedSwatch.Name = "labelPreRv1"
        Me.RedSwatch.Size = New System.Drawing.Size(55, 14)
        Me.RedSwatch.TabIndex = 12
        Me.RedSwatch.Text = "修订前"
        '
        'SwatchGroup
        '
        Me.SwatchGroup.Controls.Add(Me.TitleLabel)
        Me.SwatchGroup.Controls.Add(Me.SecondaryLabel)
        Me.SwatchGroup.Controls.Add(Me.PrimaryLabel)
        Me.SwatchGroup.Controls.Add(Me.WhiteSwatch)
        Me.SwatchGroup.Controls.Add(Me.RedSwatch)
        Me.SwatchGroup.Location = New System.Drawing.Point(31, 42)
        Me.SwatchGroup.Name = "panel1"
        Me.SwatchGroup.Size = New System.Drawing.Size(200, 125)
        Me.SwatchGroup.TabIndex = 13
        Me.SwatchGroup.TabStop = False
        Me.SwatchGroup.Text = "区域颜色"
        '
        'PrimaryLabel
        '
        Me.PrimaryLabel.AutoSize = True
        Me.PrimaryLabel.Location = New System.Drawing.Point(20, 47)
        Me.PrimaryLabel.Name = "label1"
        Me.PrimaryLabel.Size = New System.Drawing.Size(53, 12)
        Me.PrimaryLabel.TabIndex = 13
        Me.PrimaryLabel.Text = "背景色："
        '
        'SecondaryLabel
        '
        Me.SecondaryLabel.AutoSize = True
        Me.SecondaryLabel.Location = New System.Drawing.Point(20, 78)
        Me.SecondaryLabel.Name = "label2"
        Me.SecondaryLabel.Size = New System.Drawing.Size(65, 12)
        Me.SecondaryLabel.TabIndex = 14
        Me.SecondaryLabel.Text = "字　　体："
        '
        'SecondCheck
        '
        Me.SecondCheck.AutoSize = True
        Me.SecondCheck.Location = New System.Drawing.Point(31, 181)
        Me.SecondCheck.Name = "checkBox2"
        Me.SecondCheck.Size = New System.Drawing.Size(120, 16)
        Me.SecondCheck.TabIndex = 14
        Me.SecondCheck.Text = "开启左右区域标注"
        Me.SecondCheck.UseVisualStyleBackColor = True
        '
        'OptionsGroup
        '
        Me.OptionsGroup.Controls.Add(Me.SecondCheck)
        Me.OptionsGroup.Controls.Add(Me.SwatchGroup)
        Me.OptionsGroup.Location = New System.Drawing.Point(482, 152)
        Me.OptionsGroup.Name = "groupBox1"
        Me.OptionsGroup.Size = New System.Drawing.Size(290, 204)
        Me.OptionsGroup.TabIndex = 15
        Me.OptionsGroup.TabStop = False
        Me.OptionsGroup.Text = "区域设置窗口"
        '
        'TitleLabel
        '
        Me.TitleLabel.AutoSize = True
        Me.TitleLabel.Location = New System.Drawing.Point(20, 22)
        Me.TitleLabel.Name = "label3"
        Me.TitleLabel.Size = New System.Drawing.Size(125, 12)
        Me.TitleLabel.TabIndex = 15
        Me.TitleLabel.Text = "运行时做标记的颜色"
        '
        'yanse
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(799, 450)
        Me.Controls.Add(Me.ColorCheck)
        Me.Controls.Add(Me.OptionsGroup)
        Me.Controls.Add(Me.ResetButton)
        Me.Controls.Add(Me.SaveButton)
        Me.Controls.Add(Me.DeleteButton)
        Me.Controls.Add(Me.MoveDownButton)
        Me.Controls.Add(Me.MoveUpButton)
        Me.Controls.Add(Me.ApplyColorButton)
        Me.Controls.Add(Me.AddColorButton)
        Me.Controls.Add(Me.RegionList)
        Me.Name = "yanse"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "添加区域"
        Me.SwatchGroup.ResumeLayout(False)
        Me.SwatchGroup.PerformLayout()
        Me.OptionsGroup.ResumeLayout(False)
        Me.OptionsGroup.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ColorPicker As System.Windows.Forms.ColorDialog
    Friend WithEvents SwatchImages As System.Windows.Forms.ImageList
    Friend WithEvents RegionList As System.Windows.Forms.ListView
    Friend WithEvents AddColorButton As System.Windows.Forms.Button
    Friend WithEvents ColorCheck As System.Windows.Forms.CheckBox
    Friend WithEvents ApplyColorButton As System.Windows.Forms.Button
    Friend WithEvents MoveUpButton As System.Windows.Forms.Button
    Friend WithEvents MoveDownButton As System.Windows.Forms.Button
    Friend WithEvents DeleteButton As System.Windows.Forms.Button
    Friend WithEvents SaveButton As System.Windows.Forms.Button
    Friend WithEvents ResetButton As System.Windows.Forms.Button
    Friend WithEvents WhiteSwatch As System.Windows.Forms.Label
    Friend WithEvents RedSwatch As System.Windows.Forms.Label
    Friend WithEvents SwatchGroup As System.Windows.Forms.GroupBox
    Friend WithEvents SecondaryLabel As System.Windows.Forms.Label
    Friend WithEvents PrimaryLabel As System.Windows.Forms.Label
    Friend WithEvents SecondCheck As System.Windows.Forms.CheckBox
    Friend WithEvents OptionsGroup As System.Windows.Forms.GroupBox
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
End Class
End Namespace
