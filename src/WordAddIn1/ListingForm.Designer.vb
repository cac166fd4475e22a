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
        Me.AddButton = New System.Windows.Forms.Button()
        Me.DeleteButton = New System.Windows.Forms.Button()
        Me.ModifyButton = New System.Windows.Forms.Button()
        Me.PreviousButton = New System.Windows.Forms.Button()
        Me.NextButton = New System.Windows.Forms.Button()
        Me.SaveAndExitButton = New System.Windows.Forms.Button()
        Me.CancelAndExitButton = New System.Windows.Forms.Button()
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
        'AddButton
        '
        Me.AddButton.Location = New System.Drawing.Point(622, 74)
        Me.AddButton.Name = "Button_Add"
        Me.AddButton.Size = New System.Drawing.Size(123, 40)
        Me.AddButton.TabIndex = 1
        Me.AddButton.Text = "添加数据"
        Me.AddButton.UseVisualStyleBackColor = True
        '
        'DeleteButton
        '
        Me.DeleteButton.Location = New System.Drawing.Point(622, 129)
        Me.DeleteButton.Name = "Button_Delete"
        Me.DeleteButton.Size = New System.Drawing.Size(123, 40)
        Me.DeleteButton.TabIndex = 2
        Me.DeleteButton.Text = "删除数据"
        Me.DeleteButton.UseVisualStyleBackColor = True
        '
        'ModifyButton
        '
        Me.ModifyButton.Location = New System.Drawing.Point(622, 315)
        Me.ModifyButton.Name = "button_modify"
        Me.ModifyButton.Size = New System.Drawing.Size(123, 40)
        Me.ModifyButton.TabIndex = 3
        Me.ModifyButton.Text = "修改数据"
        Me.ModifyButton.UseVisualStyleBackColor = True
        '
        'PreviousButton
        '
        Me.PreviousButton.Location = New System.Drawing.Point(622, 225)
        Me.PreviousButton.Name = "Button_Last"
        Me.PreviousButton.Size = New System.Drawing.Size(123, 40)
        Me.PreviousButton.TabIndex = 4
        Me.PreviousButton.Text = "上一条记录"
        Me.PreviousButton.UseVisualStyleBackColor = True
        '
        'NextButton
        '
        Me.NextButton.Location = New System.Drawing.Point(622, 468)
        Me.NextButton.Name = "Button_Next"
        Me.NextButton.Size = New System.Drawing.Size(123, 40)
        Me.NextButton.TabIndex = 5
        Me.NextButton.Text = "下一条记录"
        Me.NextButton.UseVisualStyleBackColor = True
        '
        'SaveAndExitButton
        '
        Me.SaveAndExitButton.Location = New System.Drawing.Point(622, 523)
        Me.SaveAndExitButton.Name = "Button_Save"
        Me.SaveAndExitButton.Size = New System.Drawing.Size(123, 40)
        Me.SaveAndExitButton.TabIndex = 6
        Me.SaveAndExitButton.Text = "保存并退出"
        Me.SaveAndExitButton.UseVisualStyleBackColor = True
        '
        'CancelAndExitButton
        '
        Me.CancelAndExitButton.Location = New System.Drawing.Point(622, 369)
        Me.CancelAndExitButton.Name = "Button_Cencel"
        Me.CancelAndExitButton.Size = New System.Drawing.Size(123, 40)
        Me.CancelAndExitButton.TabIndex = 7
        Me.CancelAndExitButton.Text = "取消并退出"
        Me.CancelAndExitButton.UseVisualStyleBackColor = True
        '
        'ListingForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(800, 653)
        Me.Controls.Add(Me.CancelAndExitButton)
        Me.Controls.Add(Me.SaveAndExitButton)
        Me.Controls.Add(Me.NextButton)
        Me.Controls.Add(Me.PreviousButton)
        Me.Controls.Add(Me.ModifyButton)
        Me.Controls.Add(Me.DeleteButton)
        Me.Controls.Add(Me.AddButton)
        Me.Controls.Add(Me.ResultsView)
        Me.Name = "danzhi"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "单只人员数据接收"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ResultsView As ListView
    Friend WithEvents AddButton As Button
    Friend WithEvents DeleteButton As Button
    Friend WithEvents ModifyButton As Button
    Friend WithEvents PreviousButton As Button
    Friend WithEvents NextButton As Button
    Friend WithEvents SaveAndExitButton As Button
    Friend WithEvents CancelAndExitButton As Button
End Class
End Namespace
