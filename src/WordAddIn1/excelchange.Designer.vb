Namespace WordAddIn1
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class excelchange
    Inherits System.Windows.Forms.Form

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
        Me.RunButton = New System.Windows.Forms.Button()
        Me.SheetLabel = New System.Windows.Forms.Label()
        Me.CriteriaLabel = New System.Windows.Forms.Label()
        Me.RangeLabel = New System.Windows.Forms.Label()
        Me.CaptionSheetLabel = New System.Windows.Forms.Label()
        Me.CaptionFieldLabel = New System.Windows.Forms.Label()
        Me.CaptionRangeLabel = New System.Windows.Forms.Label()
        Me.ModeComboBox = New System.Windows.Forms.ComboBox()
        Me.ActionComboBox = New System.Windows.Forms.ComboBox()
        Me.ApplyButton = New System.Windows.Forms.Button()
        Me.CaptionActionLabel = New System.Windows.Forms.Label()
        Me.CaptionRowsLabel = New System.Windows.Forms.Label()
        Me.CaptionColumnsLabel = New System.Windows.Forms.Label()
        Me.RowCountLabel = New System.Windows.Forms.Label()
        Me.ColumnCountLabel = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'RunButton
        '
        Me.RunButton.Location = New System.Drawing.Point(482, 78)
        Me.RunButton.Name = "Button1"
        Me.RunButton.Size = New System.Drawing.Size(101, 23)
        Me.RunButton.TabIndex = 0
        Me.RunButton.Text = "Check"
        Me.RunButton.UseVisualStyleBackColor = True
        '
        'SheetLabel
        '
        Me.SheetLabel.AutoSize = True
        Me.SheetLabel.Location = New System.Drawing.Point(95, 83)
        Me.SheetLabel.Name = "Label1"
        Me.SheetLabel.Size = New System.Drawing.Size(17, 12)
        Me.SheetLabel.TabIndex = 1
        Me.SheetLabel.Text = "00"
        '
        'CriteriaLabel
        '
        Me.CriteriaLabel.AutoSize = True
        Me.CriteriaLabel.Location = New System.Drawing.Point(185, 83)
        Me.CriteriaLabel.Name = "Label2"
        Me.CriteriaLabel.Size = New System.Drawing.Size(17, 12)
        Me.CriteriaLabel.TabIndex = 2
        Me.CriteriaLabel.Text = "00"
        '
        'RangeLabel
        '
        Me.RangeLabel.AutoSize = True
        Me.RangeLabel.Location = New System.Drawing.Point(273, 83)
        Me.RangeLabel.Name = "Label3"
        Me.RangeLabel.Size = New System.Drawing.Size(17, 12)
        Me.RangeLabel.TabIndex = 3
        Me.RangeLabel.Text = "00"
        '
        'CaptionSheetLabel
        '
        Me.CaptionSheetLabel.AutoSize = True
        Me.CaptionSheetLabel.Location = New System.Drawing.Point(84, 54)
        Me.CaptionSheetLabel.Name = "Label4"
        Me.CaptionSheetLabel.Size = New System.Drawing.Size(41, 12)
        Me.CaptionSheetLabel.TabIndex = 4
        Me.CaptionSheetLabel.Text = "Column"
        '
        'CaptionFieldLabel
        '
        Me.CaptionFieldLabel.AutoSize = True
        Me.CaptionFieldLabel.Location = New System.Drawing.Point(165, 54)
        Me.CaptionFieldLabel.Name = "Label5"
        Me.CaptionFieldLabel.Size = New System.Drawing.Size(53, 12)
        Me.CaptionFieldLabel.TabIndex = 5
        Me.CaptionFieldLabel.Text = "Sheetname"
        '
        'CaptionRangeLabel
        '
        Me.CaptionRangeLabel.AutoSize = True
        Me.CaptionRangeLabel.Location = New System.Drawing.Point(250, 54)
        Me.CaptionRangeLabel.Name = "Label6"
        Me.CaptionRangeLabel.Size = New System.Drawing.Size(65, 12)
        Me.CaptionRangeLabel.TabIndex = 6
        Me.CaptionRangeLabel.Text = "Cross Value"
        '
        'ModeComboBox
        '
        Me.ModeComboBox.FormattingEnabled = True
        Me.ModeComboBox.Items.AddRange(New Object() {"Before", "After"})
        Me.ModeComboBox.Location = New System.Drawing.Point(156, 153)
        Me.ModeComboBox.Name = "ComboBox1"
        Me.ModeComboBox.Size = New System.Drawing.Size(121, 20)
        Me.ModeComboBox.TabIndex = 7
        '
        'ActionComboBox
        '
        Me.ActionComboBox.FormattingEnabled = True
        Me.ActionComboBox.Items.AddRange(New Object() {"Down", "Right", "Range Down", "Range Right"})
        Me.ActionComboBox.Location = New System.Drawing.Point(325, 153)
        Me.ActionComboBox.Name = "ComboBox2"
        Me.ActionComboBox.Size = New System.Drawing.Size(121, 20)
        Me.ActionComboBox.TabIndex = 8
        '
        'ApplyButton
        '
        Me.ApplyButton.Location = New System.Drawing.Point(482, 153)
        Me.ApplyButton.Name = "Button2"
        Me.ApplyButton.Size = New System.Drawing.Size(75, 23)
        Me.ApplyButton.TabIndex = 9
        Me.ApplyButton.Text = "Insert"
        Me.ApplyButton.UseVisualStyleBackColor = True
        '
        'CaptionActionLabel
        '
        Me.CaptionActionLabel.AutoSize = True
        Me.CaptionActionLabel.Location = New System.Drawing.Point(84, 156)
        Me.CaptionActionLabel.Name = "Label7"
        Me.CaptionActionLabel.Size = New System.Drawing.Size(41, 12)
        Me.CaptionActionLabel.TabIndex = 10
        Me.CaptionActionLabel.Text = "Before:"
        '
        'CaptionRowsLabel
        '
        Me.CaptionRowsLabel.AutoSize = True
        Me.CaptionRowsLabel.Location = New System.Drawing.Point(335, 54)
        Me.CaptionRowsLabel.Name = "Label8"
        Me.CaptionRowsLabel.Size = New System.Drawing.Size(53, 12)
        Me.CaptionRowsLabel.TabIndex = 11
        Me.CaptionRowsLabel.Text = "Row Size"
        '
        'CaptionColumnsLabel
        '
        Me.CaptionColumnsLabel.AutoSize = True
        Me.CaptionColumnsLabel.Location = New System.Drawing.Point(405, 54)
        Me.CaptionColumnsLabel.Name = "Label9"
        Me.CaptionColumnsLabel.Size = New System.Drawing.Size(53, 12)
        Me.CaptionColumnsLabel.TabIndex = 12
        Me.CaptionColumnsLabel.Text = "Selection"
        '
        'RowCountLabel
        '
        Me.RowCountLabel.AutoSize = True
        Me.RowCountLabel.Location = New System.Drawing.Point(350, 83)
        Me.RowCountLabel.Name = "Label10"
        Me.RowCountLabel.Size = New System.Drawing.Size(17, 12)
        Me.RowCountLabel.TabIndex = 13
        Me.RowCountLabel.Text = "00"
        '
        'ColumnCountLabel
        '
        Me.ColumnCountLabel.AutoSize = True
        Me.ColumnCountLabel.Location = New System.Drawing.Point(418, 83)
        Me.ColumnCountLabel.Name = "Label11"
        Me.ColumnCountLabel.Size = New System.Drawing.Size(17, 12)
        Me.ColumnCountLabel.TabIndex = 14
        Me.ColumnCountLabel.Text = "00"
        '
        'excelchange
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(625, 244)
        Me.Controls.Add(Me.ColumnCountLabel)
        Me.Controls.Add(Me.RowCountLabel)
        Me.Controls.Add(Me.CaptionColumnsLabel)
        Me.Controls.Add(Me.CaptionRowsLabel)
        Me.Controls.Add(Me.CaptionActionLabel)
        Me.Controls.Add(Me.ApplyButton)
        Me.Controls.Add(Me.ActionComboBox)
        Me.Controls.Add(Me.ModeComboBox)
        Me.Controls.Add(Me.CaptionRangeLabel)
        Me.Controls.Add(Me.CaptionFieldLabel)
        Me.Controls.Add(Me.CaptionSheetLabel)
        Me.Controls.Add(Me.RangeLabel)
        Me.Controls.Add(Me.CriteriaLabel)
        Me.Controls.Add(Me.SheetLabel)
        Me.Controls.Add(Me.RunButton)
        Me.Name = "excelchange"
        Me.Text = "excelchange"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents RunButton As System.Windows.Forms.Button
    Friend WithEvents SheetLabel As System.Windows.Forms.Label
    Friend WithEvents CriteriaLabel As System.Windows.Forms.Label
    Friend WithEvents RangeLabel As System.Windows.Forms.Label
    Friend WithEvents CaptionSheetLabel As System.Windows.Forms.Label
    Friend WithEvents CaptionFieldLabel As System.Windows.Forms.Label
    Friend WithEvents CaptionRangeLabel As System.Windows.Forms.Label
    Friend WithEvents ModeComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents ActionComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents ApplyButton As System.Windows.Forms.Button
    Friend WithEvents CaptionActionLabel As System.Windows.Forms.Label
    Friend WithEvents CaptionRowsLabel As System.Windows.Forms.Label
    Friend WithEvents CaptionColumnsLabel As System.Windows.Forms.Label
    Friend WithEvents RowCountLabel As System.Windows.Forms.Label
    Friend WithEvents ColumnCountLabel As System.Windows.Forms.Label
End Class
End Namespace
