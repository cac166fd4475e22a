' Edits and persists a numbered list of colour regions, where each row holds a background colour
' and a font colour shown as cell swatches, plus two check states and two note swatch colours.
' Load and Reset rebuild the list from a JSON array of string arrays kept in the user settings.
' Save writes the current rows back in the same shape, and the add, apply, move and delete
' handlers change the rows in between. Row numbers in column 0 are rewritten after each move or
' delete so they follow display order. Colours travel as ARGB integers held as strings, so the
' load and save paths depend on the same column order.
Imports System.Windows.Forms.ColorDialog
Imports System.Web.Script.Serialization
Imports System.Web.Script
Imports System.Web.Script.Serialization.JavaScriptSerializer

Namespace WordAddIn1
Public Class yanse

    Private Sub ListView1_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles RegionList.SelectedIndexChanged

    End Sub
    '添加区域
    Private Sub btnSetColor_Click(sender As System.Object, e As System.EventArgs) Handles AddColorButton.Click
        ' One dialog serves both picks, so the second opens preset to the first choice. Each pick
        ' appends one subitem; a cancelled pick leaves its column uncoloured.
        Dim colorDialog1 As New ColorDialog
        ' The new row's number is one past the current count, so numbering stays 1..n only while
        ' the list is already numbered without gaps.
        Dim num As Integer = RegionList.Items.Count '得到区域的个数
        Dim item As ListViewItem = RegionList.Items.Add(CStr(num + 1)) '给ListView添加一个Item
        ' Without this, subitems take the item's style and the per-cell BackColor swatches would
        ' not show.
        item.UseItemStyleForSubItems = False
        '通过颜色对话框选择背景颜色
        If colorDialog1.ShowDialog() <> Windows.Forms.DialogResult.Cancel Then
            '将选中的背景颜色赋给添加Item的SubItem
            item.SubItems.Add(String.Empty).BackColor = colorDialog1.Color
        Else
            item.SubItems.Add(String.Empty)
        End If
        '通过颜色对话框选择字体颜色
        If colorDialog1.ShowDialog() <> Windows.Forms.DialogResult.Cancel Then
            '将选中的字体颜色赋给添加Item的SubItem
            item.SubItems.Add(String.Empty).BackColor = colorDialog1.Color
        Else
            item.SubItems.Add(String.Empty)
        End If
    End Sub

    Private Sub checkBox1_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles ColorCheck.CheckedChanged

    End Sub

    '设置字体颜色
    Private Sub btnSetFont_Click(sender As System.Object, e As System.EventArgs) Handles ApplyColorButton.Click
        ' One dialog serves both picks for every selected row, so each pick opens preset to the
        ' previous choice; Cancel keeps that cell's colour.
        Dim colorDialog1 As New ColorDialog
        For Each item In RegionList.SelectedItems
            If colorDialog1.ShowDialog() <> Windows.Forms.DialogResult.Cancel Then
                ' Indexing subitems 1 and 2 needs the row to already have both colour cells, as
                ' rows from the add handler do.
                item.SubItems(1).BackColor = colorDialog1.Color()
            End If
            If colorDialog1.ShowDialog() <> Windows.Forms.DialogResult.Cancel Then
                item.SubItems(2).BackColor = colorDialog1.Color()
            End If
        Next
    End Sub
    '窗口加载
    Private Sub yanse_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' Column 0 holds the number, 1 the background swatch and 2 the font swatch, which is the
        ' order the save loop reads.
        RegionList.View = View.Details
        RegionList.GridLines = True
        RegionList.Columns.Clear()
        RegionList.Columns.Add("编号", 50, HorizontalAlignment.Center)
        RegionList.Columns.Add("背景色", 100, HorizontalAlignment.Center)
        RegionList.Columns.Add("字体色", 100, HorizontalAlignment.Center)
        ' The setting holds rows such as ["1","-1","-65536"]: a number, then two ARGB values as
        ' strings.
        Dim cols = New JavaScriptSerializer().Deserialize(Of String()())(MySettings.Default.TextSettingOne)
        ' Everything below, including the check boxes and note swatches, is restored only when a
        ' stored row array exists.
        If cols IsNot Nothing Then
            RegionList.Items.Clear()
            Dim i As Integer
            For i = 0 To cols.Length - 1
                Dim lstv As New ListViewItem(cols(i)(0))
                RegionList.Items.Add(lstv)
                lstv.UseItemStyleForSubItems = False
                Dim j As Integer
                For j = 1 To 2
                    ' A missing colour adds no cell, so that row shows fewer columns.
                    If cols(i)(j) IsNot Nothing Then
                        lstv.SubItems.Add(String.Empty)
                        ' The string is converted implicitly to an Integer ARGB; "-1" gives opaque
                        ' white.
                        lstv.SubItems(j).BackColor = Color.FromArgb(cols(i)(j))
                    End If
                Next
            Next
            ' Empty check-state settings become 0, so the assignments below have a number to
            ' convert into a CheckState, where 0 is Unchecked.
            If MySettings.Default.TextSettingTwo = String.Empty Then
                MySettings.Default.TextSettingTwo = 0
            End If
            If MySettings.Default.TextSettingThree = String.Empty Then
                MySettings.Default.TextSettingThree = 0
            End If
            ColorCheck.CheckState = MySettings.Default.TextSettingTwo
            SecondCheck.CheckState = MySettings.Default.TextSettingThree
            ' Both note colours must be present to be used; otherwise both revert to their
            ' defaults together.
            If MySettings.Default.NoteSettingOne <> String.Empty And MySettings.Default.NoteSettingTwo <> String.Empty Then
                WhiteSwatch.BackColor = Color.FromArgb(MySettings.Default.NoteSettingOne)
                RedSwatch.BackColor = Color.FromArgb(MySettings.Default.NoteSettingTwo)
            Else
                ' White packs to ARGB -1 (0xFFFFFFFF) and red to -65536 (0xFFFF0000); these values
                ' are written to the settings, not just shown.
                MySettings.Default.NoteSettingOne = Color.FromArgb(255, 255, 255).ToArgb()
                MySettings.Default.NoteSettingTwo = Color.FromArgb(255, 0, 0).ToArgb()
                WhiteSwatch.BackColor = Color.FromArgb(MySettings.Default.NoteSettingOne)
                RedSwatch.BackColor = Color.FromArgb(MySettings.Default.NoteSettingTwo)
            End If
        End If
        ' Saving here persists any defaults filled in above, even if the user never presses Save.
        MySettings.Default.Save()
    End Sub

    '上移
    Private Sub btnUp_Click(sender As System.Object, e As System.EventArgs) Handles MoveUpButton.Click
        Dim i As Integer = 1
        Try
            ' Only the first selected row moves. With nothing selected this indexing throws, and
            ' the catch shows the message instead.
            Dim selectLitem As ListViewItem = RegionList.SelectedItems(0)
            Dim Xindex As Integer = RegionList.SelectedItems(0).Index
            RegionList.Items.Remove(selectLitem)
            ' Example: with rows 1,2,3 and row 3 (index 2) selected, it is reinserted at index 1,
            ' giving the order 1,3,2 before renumbering.
            RegionList.Items.Insert(Xindex - 1, selectLitem)
            ' Renumbering makes column 0 follow display order, so the moved row in the example now
            ' reads 2.
            For Each item In RegionList.Items
                item.Text = i
                i = i + 1
            Next
            ' Up is disabled at the top and down at the bottom, matching the rule in the list's
            ' click handler.
            If RegionList.SelectedIndices.Item(0) = 0 Then
                MoveUpButton.Enabled = False
            Else
                MoveUpButton.Enabled = True
            End If
            If RegionList.SelectedIndices.Item(0) = RegionList.Items.Count - 1 Then
                MoveDownButton.Enabled = False
            Else
                MoveDownButton.Enabled = True
            End If
        Catch
            MessageBox.Show("请不要将区域变为空白区域")
        End Try

    End Sub
    '下移事件
    Private Sub btnDown_Click(sender As System.Object, e As System.EventArgs) Handles MoveDownButton.Click
        Dim i As Integer = 1
        Try
            Dim selectLitem As ListViewItem = RegionList.SelectedItems(0)
            Dim IndexX As Integer = RegionList.SelectedItems(0).Index
            RegionList.Items.Remove(selectLitem)

            ' Mirrors the move-up handler, except the row goes to the next index.
            RegionList.Items.Insert(IndexX + 1, selectLitem)
            For Each item In RegionList.Items
                item.Text = i
                i = i + 1
            Next
            If RegionList.SelectedIndices.Item(0) = 0 Then
                MoveUpButton.Enabled = False
            Else
                MoveUpButton.Enabled = True
            End If
            If RegionList.SelectedIndices.Item(0) = RegionList.Items.Count - 1 Then
                MoveDownButton.Enabled = False
            Else
                MoveDownButton.Enabled = True
            End If
        Catch
            MessageBox.Show("请不要将区域变为空白区域")
        End Try


    End Sub
    '上移下移
    Private Sub listView1_Click(sender As System.Object, e As System.EventArgs) Handles RegionList.Click
        Try
            ' This throws when a click leaves no selection; the catch turns that into the message.
            If RegionList.SelectedIndices.Item(0) = 0 Then
                MoveUpButton.Enabled = False
            Else
                MoveUpButton.Enabled = True
            End If
            If RegionList.SelectedIndices.Item(0) = RegionList.Items.Count - 1 Then
                MoveDownButton.Enabled = False
            Else
                MoveDownButton.Enabled = True
            End If
        Catch
            MessageBox.Show("请不要将区域变为空白区域")
        End Try


    End Sub
    '删除区域
    Private Sub btnDelete_Click(sender As System.Object, e As System.EventArgs) Handles DeleteButton.Click
        Dim i As Integer = 1
        ' All selected rows are removed, then the loop below closes the numbering gaps; for
        ' example, deleting row 2 of 3 leaves rows numbered 1 and 2.
        For Each item In RegionList.SelectedItems
            item.Remove()
        Next
        For Each item In RegionList.Items
            item.Text = i
            i = i + 1
        Next
    End Sub

    '恢复默认
    Private Sub btnReset_Click(sender As System.Object, e As System.EventArgs) Handles ResetButton.Click
        Dim colorDialog1 As New ColorDialog

        RegionList.Items.Clear()
        ' This discards unsaved edits and rebuilds from the stored settings; with none stored yet
        ' the list is left empty.
        Dim cols = If(New JavaScriptSerializer().Deserialize(Of String()())(MySettings.Default.TextSettingOne), New String()() {})
        Dim i As Integer
        For i = 0 To cols.Length - 1
            Dim lstv As New ListViewItem(cols(i)(0))
            RegionList.Items.Add(lstv)
            lstv.UseItemStyleForSubItems = False
            Dim j As Integer
            For j = 1 To 2
                If cols(i)(j) IsNot Nothing Then
                    lstv.SubItems.Add(String.Empty)
                    lstv.SubItems(j).BackColor = Color.FromArgb(cols(i)(j))
                End If
            Next
        Next
        ' Unlike load, reset runs these steps even when no rows are stored.
        If MySettings.Default.TextSettingTwo = String.Empty Then
            MySettings.Default.TextSettingTwo = 0
        End If
        If MySettings.Default.TextSettingThree = String.Empty Then
            MySettings.Default.TextSettingThree = 0
        End If
        ColorCheck.CheckState = MySettings.Default.TextSettingTwo
        SecondCheck.CheckState = MySettings.Default.TextSettingThree
        If MySettings.Default.NoteSettingOne <> String.Empty And MySettings.Default.NoteSettingTwo <> String.Empty Then
            WhiteSwatch.BackColor = Color.FromArgb(MySettings.Default.NoteSettingOne)
            RedSwatch.BackColor = Color.FromArgb(MySettings.Default.NoteSettingTwo)
        Else
            ' The default note colours are only shown here; the settings keep their old values
            ' until Save.
            WhiteSwatch.BackColor = Color.FromArgb(255, 255, 255)
            RedSwatch.BackColor = Color.FromArgb(255, 0, 0)
        End If
        MsgBox("恢复默认设置成功")
    End Sub
    Private Sub btnSave_Click(sender As System.Object, e As System.EventArgs) Handles SaveButton.Click
        '保存选项事件
        Dim cols(RegionList.Items.Count - 1)() As String
        Dim j As Integer
        For j = 0 To RegionList.Items.Count - 1
            ' Each row array is sized from its subitem count, so a row with both colours yields
            ' three entries.
            cols(j) = New String(RegionList.Items(j).SubItems.Count - 1) {}
            cols(j)(0) = RegionList.Items(j).Text

            Dim i As Integer
            For i = 1 To 2
                ' Reading subitems 1 and 2 needs both colour cells to exist; ToArgb packs the
                ' colour, and the implicit string conversion gives the form that load parses.
                cols(j)(i) = RegionList.Items(j).SubItems(i).BackColor.ToArgb()
            Next
        Next
        MySettings.Default.TextSettingOne = New System.Web.Script.Serialization.JavaScriptSerializer().Serialize(cols)

        ' Check states are stored as text and converted back to a CheckState on load and reset.
        MySettings.Default.TextSettingTwo = ColorCheck.CheckState
        MySettings.Default.TextSettingThree = SecondCheck.CheckState
        MySettings.Default.NoteSettingOne = WhiteSwatch.BackColor.ToArgb()
        MySettings.Default.NoteSettingTwo = RedSwatch.BackColor.ToArgb()
        MySettings.Default.Save()
        MsgBox("选项保存成功")
    End Sub

    '添加标注颜色
    Private Sub labelPreRv_Click(sender As System.Object, e As System.EventArgs) Handles WhiteSwatch.Click
        Dim colorDialog1 As New ColorDialog
        ' A new dialog opens on each click, so it is not preset to the current swatch; the choice
        ' stays only in the form until Save.
        If colorDialog1.ShowDialog() <> Windows.Forms.DialogResult.Cancel Then
            WhiteSwatch.BackColor = colorDialog1.Color
        End If
    End Sub


    Private Sub label2_Click(sender As System.Object, e As System.EventArgs) Handles SecondaryLabel.Click

    End Sub

    Private Sub label3_Click(sender As System.Object, e As System.EventArgs) Handles TitleLabel.Click

    End Sub
    '添加标注颜色
    Private Sub labelPreRv1_Click(sender As System.Object, e As System.EventArgs) Handles RedSwatch.Click
        Dim colorDialog1 As New ColorDialog
        ' Same pattern as the white swatch, applied to the second note colour.
        If colorDialog1.ShowDialog() <> Windows.Forms.DialogResult.Cancel Then
            RedSwatch.BackColor = colorDialog1.Color
        End If
    End Sub


End Class
End Namespace
