''' <summary>
''' Tests of the form that ButtonFifteen opens, whose RegionList rows hold a number in Text and a
''' colour as the back colour of their third subitem. Numbers flattens the rows into "text:argb"
''' strings, so orderings and stored states compare as plain arrays. Save followed by restore must
''' reproduce the saved rows exactly, even after moves, deletions or a cancelled font pick.
''' </summary>
<Collection("AddIn")>
Public Class YanseTests
    Implements IDisposable

    Public Sub New()
        AddInHost.ResetSettings()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        AddInHost.CloseForms()
    End Sub

    Private Shared Function Numbers(ByVal form As WordAddIn1.yanse) As String()
        ' SubItems(2) throws on a row with fewer than three subitems, so this also checks that
        ' every row keeps its colour column.
        Return form.RegionList.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text & ":" & i.SubItems(2).BackColor.ToArgb()).ToArray()
    End Function

    <Fact>
    Public Sub RegionColoursAreMovedDeletedSavedAndRestored()
        Dim host As New AddInHost(AddInHost.ThreeTables())
        host.Ribbon.ButtonFifteen.PerformClick()
        Dim form = AddInHost.OpenForm(Of WordAddIn1.yanse)()
        Assert.Equal(3, form.RegionList.Items.Count)
        Dim saveButton = form.Controls.OfType(Of Button)().Single(Function(b) b.Text = "保存设置")
        Dim restoreButton = form.Controls.OfType(Of Button)().Single(Function(b) b.Text = "恢复默认")
        Assert.Equal({"选项保存成功"}, AddInHost.Answer(Sub() saveButton.PerformClick()))
        Dim saved = Numbers(form)
        form.RegionList.Items(2).Selected = True
        AddInHost.Answer(Sub() form.MoveUpButton.PerformClick())
        ' The colours of rows 2 and 3 swap while the Text numbers stay 1, 2, 3, so the rows are
        ' renumbered after the move.
        Assert.Equal({"1:" & saved(0).Split(":"c)(1), "2:" & saved(2).Split(":"c)(1), "3:" & saved(1).Split(":"c)(1)}, Numbers(form))
        AddInHost.Answer(Sub() form.DeleteButton.PerformClick())
        Assert.Equal(2, form.RegionList.Items.Count)
        Assert.Equal({"恢复默认设置成功"}, AddInHost.Answer(Sub() restoreButton.PerformClick()))
        ' The deleted row comes back too, since restore reloads what was last saved.
        Assert.Equal(saved, Numbers(form))
    End Sub

    <Fact>
    Public Sub RegionRowsKeepBothColumnsWhenNothingIsStoredOrAPickIsCancelled()
        Dim host As New AddInHost(AddInHost.ThreeTables())
        host.Ribbon.ButtonFifteen.PerformClick()
        Dim form = AddInHost.OpenForm(Of WordAddIn1.yanse)()
        Dim saveButton = form.Controls.OfType(Of Button)().Single(Function(b) b.Text = "保存设置")
        Dim restoreButton = form.Controls.OfType(Of Button)().Single(Function(b) b.Text = "恢复默认")
        ' Nothing has been saved yet, so restoring leaves no rows.
        Assert.Equal({"恢复默认设置成功"}, AddInHost.Answer(Sub() restoreButton.PerformClick()))
        ' Before anything is saved, restore clears the list.
        Assert.Empty(form.RegionList.Items)
        ' The font pick is cancelled; the new row still gets its font column and saves.
        AddInHost.Answer(Sub() form.AddColorButton.PerformClick(), New DialogResult() {}, {DialogResult.OK, DialogResult.Cancel})
        ' Three subitems mean Numbers can still read the colour column of this row.
        Assert.Equal(3, form.RegionList.Items(0).SubItems.Count)
        Assert.Equal({"选项保存成功"}, AddInHost.Answer(Sub() saveButton.PerformClick()))
        Dim saved = Numbers(form)
        AddInHost.Answer(Sub() restoreButton.PerformClick())
        Assert.Equal(saved, Numbers(form))
    End Sub
End Class
