Namespace WordAddIn1
''' <summary>Progress of a long run: the caller sets ProgressBar's range and value and StatusLabel's text.</summary>
Public Class progress1
    Inherits System.Windows.Forms.Form

    Friend WithEvents ProgressBar As System.Windows.Forms.ProgressBar
    Friend WithEvents StatusLabel As System.Windows.Forms.Label

    ''' <summary>
    ''' Lays out the form in code: the 300-pixel bar and label both start at x=12 in a
    ''' 324-pixel-wide client area, leaving 12 pixels on each side, and the label ends at y=60, 12
    ''' pixels above the 72-pixel bottom.
    ''' </summary>
    Public Sub New()
        Me.ProgressBar = New System.Windows.Forms.ProgressBar()
        Me.StatusLabel = New System.Windows.Forms.Label()
        Me.ProgressBar.Location = New System.Drawing.Point(12, 12)
        Me.ProgressBar.Size = New System.Drawing.Size(300, 23)
        Me.StatusLabel.Location = New System.Drawing.Point(12, 44)
        Me.StatusLabel.Size = New System.Drawing.Size(300, 16)
        Me.ClientSize = New System.Drawing.Size(324, 72)
        Me.Controls.Add(Me.ProgressBar)
        Me.Controls.Add(Me.StatusLabel)
        ' The form is centred on the screen, not on the Word window.
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "progress1"
    End Sub
End Class
End Namespace
