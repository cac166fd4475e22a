Namespace WordAddIn1
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ListingForm
    Inherits System.Windows.Forms.Form

    '窗体重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.ResultsView = New System.Windows.Forms.ListView()
        Me.FirstButton = New System.Windows.Forms.Button()
        Me.SecondButton = New System.Windows.Forms.Button()
        Me.ThirdButton = New System.Windows.Forms.Button()
        Me.FourthButton = New System.Windows.Forms.Button()
        Me.FifthButton = New System.Windows.Forms.Button()
        Me.SixthButton = New System.Windows.Forms.Button()
        Me.SeventhButton = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'ResultsView
        '
        Me.ResultsView.BackColor = System.Drawing.SystemColors.Window
        Me.ResultsView.FullRowSelect = True
        Me.ResultsView.GridLines = True
        Me.ResultsView.HideSelection = False
        Me.ResultsView.Location = New System.Drawing.Point(65, 48)
        Me.ResultsView.Name = "SJ_List"
        Me.ResultsView.Size = New System.Drawing.Size(500, 535)
        Me.ResultsView.TabIndex = 0
        Me.ResultsView.UseCompatibleStateImageBehavior = False
        '
        'FirstButton
        '
        Me.FirstButton.Location = New System.Drawing.Point(622, 74)
        Me.FirstButton.Name = "Button_Add"
        Me.FirstButton.Size = New System.Drawing.Size(123, 40)
        Me.FirstButton.TabIndex = 1
        Me.FirstButton.Text = "添加数据"
        Me.FirstButton.UseVisualStyleBackColor = True
        '
        'SecondButton
        '
        Me.SecondButton.Location = New System.Drawing.Point(622, 129)
        Me.SecondButton.Name = "Button_Delete"
        Me.SecondButton.Size = New System.Drawing.Size(123, 40)
        Me.SecondButton.TabIndex = 2
        Me.SecondButton.Text = "删除数据"
        Me.SecondButton.UseVisualStyleBackColor = True
        '
        'ThirdButton
        '
        Me.ThirdButton.Location = New System.Drawing.Point(622, 315)
        Me.ThirdButton.Name = "button_modify"
        Me.ThirdButton.Size = New System.Drawing.Size(123, 40)
        Me.ThirdButton.TabIndex = 3
        Me.ThirdButton.Text = "修改数据"
        Me.ThirdButton.UseVisualStyleBackColor = True
        '
        'FourthButton
        '
        Me.FourthButton.Location = New System.Drawing.Point(622, 225)
        Me.FourthButton.Name = "Button_Last"
        Me.FourthButton.Size = New System.Drawing.Size(123, 40)
        Me.FourthButton.TabIndex = 4
        Me.FourthButton.Text = "上一条记录"
        Me.FourthButton.UseVisualStyleBackColor = True
        '
        'FifthButton
        '
        Me.FifthButton.Location = New System.Drawing.Point(622, 468)
        Me.FifthButton.Name = "Button_Next"
        Me.FifthButton.Size = New System.Drawing.Size(123, 40)
        Me.FifthButton.TabIndex = 5
        Me.FifthButton.Text = "下一条记录"
        Me.FifthButton.UseVisualStyleBackColor = True
        '
        'SixthButton
        '
        Me.SixthButton.Location = New System.Drawing.Point(622, 523)
        Me.SixthButton.Name = "Button_Save"
        Me.SixthButton.Size = New System.Drawing.Size(123, 40)
        Me.SixthButton.TabIndex = 6
        Me.SixthButton.Text = "保存并退出"
        Me.SixthButton.UseVisualStyleBackColor = True
        '
        'SeventhButton
        '
        Me.SeventhButton.Location = New System.Drawing.Point(622, 369)
        Me.SeventhButton.Name = "Button_Cencel"
        Me.SeventhButton.Size = New System.Drawing.Size(123, 40)
        Me.SeventhButton.TabIndex = 7
        Me.SeventhButton.Text = "取消并退出"
        Me.SeventhButton.UseVisualStyleBackColor = True
        '
        'ListingForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(800, 653)
        Me.Controls.Add(Me.SeventhButton)
        Me.Controls.Add(Me.SixthButton)
        Me.Controls.Add(Me.FifthButton)
        Me.Controls.Add(Me.FourthButton)
        Me.Controls.Add(Me.ThirdButton)
        Me.Controls.Add(Me.SecondButton)
        Me.Controls.Add(Me.FirstButton)
        Me.Controls.Add(Me.ResultsView)
        Me.Name = "danzhi"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "单只人员数据接收"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ResultsView As ListView
    Friend WithEvents FirstButton As Button
    Friend WithEvents SecondButton As Button
    Friend WithEvents ThirdButton As Button
    Friend WithEvents FourthButton As Button
    Friend WithEvents FifthButton As Button
    Friend WithEvents SixthButton As Button
    Friend WithEvents SeventhButton As Button
End Class
End Namespace
