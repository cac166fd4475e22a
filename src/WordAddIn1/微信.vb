Namespace WordAddIn1
Public Class 微信
    Inherits System.Windows.Forms.Form

    Public Sub New()
        ' A fixed 300 by 200 client area, centred on screen, with no controls.
        Me.ClientSize = New System.Drawing.Size(300, 200)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "微信"
    End Sub
End Class
End Namespace
