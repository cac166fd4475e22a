' Configures the results list view when the form loads: details view with grid lines and a fixed
' set of five centred header columns, where the first is 50 pixels wide and the rest 100.
Namespace WordAddIn1
Public Class ListingForm
    Private Sub ListingForm_Load(sender As Object, e As EventArgs) Handles Me.Load
        ResultsView.View = View.Details
        ResultsView.GridLines = True
        ' Clearing first means columns defined elsewhere are replaced rather than appended to, so
        ' exactly these five remain.
        ResultsView.Columns.Clear()
        ResultsView.Columns.Add("编号", 50, HorizontalAlignment.Center)
        ResultsView.Columns.Add("层数", 100, HorizontalAlignment.Center)
        ResultsView.Columns.Add("xuhao", 100, HorizontalAlignment.Center)
        ResultsView.Columns.Add("范围", 100, HorizontalAlignment.Center)
        ResultsView.Columns.Add("年龄", 100, HorizontalAlignment.Center)

    End Sub

    Private Sub ResultsView_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ResultsView.SelectedIndexChanged

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs)

    End Sub
End Class
End Namespace
