Namespace WordAddIn1
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ColorSettingsForm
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
        Me.ColorNameLabel = New System.Windows.Forms.Label()
        Me.ColorValueLabel = New System.Windows.Forms.Label()
        Me.CheckButton = New System.Windows.Forms.Button()
        Me.SaveButton = New System.Windows.Forms.Button()
        Me.LoadButton = New System.Windows.Forms.Button()
        Me.ValueCaptionLabel = New System.Windows.Forms.Label()
        Me.NameCaptionLabel = New System.Windows.Forms.Label()
        Me.HighlightGroup = New System.Windows.Forms.GroupBox()
        Me.HighlightGroup.SuspendLayout()
        Me.SuspendLayout()
        '
        'ColorNameLabel
        '
        Me.ColorNameLabel.AutoSize = True
        Me.ColorNameLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ColorNameLabel.Location = New System.Drawing.Point(25, 64)
        Me.ColorNameLabel.Name = "Label1"
        Me.ColorNameLabel.Size = New System.Drawing.Size(31, 14)
        Me.ColorNameLabel.TabIndex = 1
        Me.ColorNameLabel.Text = "黄色"
        '
        'ColorValueLabel
        '
        Me.ColorValueLabel.AutoSize = True
        Me.ColorValueLabel.Location = New System.Drawing.Point(143, 66)
        Me.ColorValueLabel.Name = "Label2"
        Me.ColorValueLabel.Size = New System.Drawing.Size(11, 12)
        Me.ColorValueLabel.TabIndex = 2
        Me.ColorValueLabel.Text = "1"
        '
        'CheckButton
        '
        Me.CheckButton.Location = New System.Drawing.Point(110, 132)
        Me.CheckButton.Name = "Button1"
        Me.CheckButton.Size = New System.Drawing.Size(125, 23)
        Me.CheckButton.TabIndex = 3
        Me.CheckButton.Text = "获取粘贴设置"
        Me.CheckButton.UseVisualStyleBackColor = True
        '
        'SaveButton
        '
        Me.SaveButton.Location = New System.Drawing.Point(69, 175)
        Me.SaveButton.Name = "Button2"
        Me.SaveButton.Size = New System.Drawing.Size(75, 23)
        Me.SaveButton.TabIndex = 4
        Me.SaveButton.Text = "保存"
        Me.SaveButton.UseVisualStyleBackColor = True
        '
        'LoadButton
        '
        Me.LoadButton.Location = New System.Drawing.Point(201, 175)
        Me.LoadButton.Name = "Button3"
        Me.LoadButton.Size = New System.Drawing.Size(75, 23)
        Me.LoadButton.TabIndex = 5
        Me.LoadButton.Text = "加载"
        Me.LoadButton.UseVisualStyleBackColor = True
        '
        'ValueCaptionLabel
        '
        Me.ValueCaptionLabel.AutoSize = True
        Me.ValueCaptionLabel.Location = New System.Drawing.Point(130, 33)
        Me.ValueCaptionLabel.Name = "Label3"
        Me.ValueCaptionLabel.Size = New System.Drawing.Size(53, 12)
        Me.ValueCaptionLabel.TabIndex = 7
        Me.ValueCaptionLabel.Text = "WdColor"
        '
        'NameCaptionLabel
        '
        Me.NameCaptionLabel.AutoSize = True
        Me.NameCaptionLabel.Location = New System.Drawing.Point(23, 33)
        Me.NameCaptionLabel.Name = "Label4"
        Me.NameCaptionLabel.Size = New System.Drawing.Size(53, 12)
        Me.NameCaptionLabel.TabIndex = 8
        Me.NameCaptionLabel.Text = "WdColor"
        '
        'HighlightGroup
        '
        Me.HighlightGroup.Controls.Add(Me.NameCaptionLabel)
        Me.HighlightGroup.Controls.Add(Me.ValueCaptionLabel)
        Me.HighlightGroup.Controls.Add(Me.ColorNameLabel)
        Me.HighlightGroup.Controls.Add(Me.ColorValueLabel)
        Me.HighlightGroup.Location = New System.Drawing.Point(69, 12)
        Me.HighlightGroup.Name = "GroupBox2"
        Me.HighlightGroup.Size = New System.Drawing.Size(200, 100)
        Me.HighlightGroup.TabIndex = 9
        Me.HighlightGroup.TabStop = False
        Me.HighlightGroup.Text = "保存时"
        '
        'ColorSettingsForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(340, 231)
        Me.Controls.Add(Me.HighlightGroup)
        Me.Controls.Add(Me.LoadButton)
        Me.Controls.Add(Me.SaveButton)
        Me.Controls.Add(Me.CheckButton)
        Me.Name = "baoliu"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "baoliu"
        Me.HighlightGroup.ResumeLayout(False)
        Me.HighlightGroup.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ColorNameLabel As System.Windows.Forms.Label
    Friend WithEvents ColorValueLabel As System.Windows.Forms.Label
    Friend WithEvents CheckButton As System.Windows.Forms.Button
    Friend WithEvents SaveButton As System.Windows.Forms.Button
    Friend WithEvents LoadButton As System.Windows.Forms.Button
    Friend WithEvents ValueCaptionLabel As System.Windows.Forms.Label
    Friend WithEvents NameCaptionLabel As System.Windows.Forms.Label
    Friend WithEvents HighlightGroup As System.Windows.Forms.GroupBox
End Class
End Namespace
