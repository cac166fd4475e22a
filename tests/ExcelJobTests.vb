Imports Word = Microsoft.Office.Interop.Word
Imports Excel = Microsoft.Office.Interop.Excel

<Collection("AddIn")>
Public Class ExcelJobTests
    Implements IDisposable

    Private ReadOnly _excel As New Excel.Application()
    Private ReadOnly _book As Excel.Workbook

    Public Sub New()
        AddInHost.ResetSettings()
        _book = _excel.AddWorkbook()
        _book.Sheets(1).Name = "Main"
        ' getline: row 1 the Like patterns of the sheet keys, row 2 the sheet names.
        _book.Macros("getline") = Function(args As Object())
                                      Dim lines = Array.CreateInstance(GetType(Object), {2, 1}, {1, 1})
                                      lines.SetValue("M*", 1, 1)
                                      lines.SetValue("Main", 2, 1)
                                      Return lines
                                  End Function
        VSTO880.OfficeObjects.IndexSheet = Nothing
        VSTO880.OfficeObjects.IndexTable = Nothing
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _excel.Quit()
        AddInHost.CloseForms()
    End Sub

    <Fact>
    Public Sub CreateIndexSheetFindsOrCreatesTheIndexAndCachesIt()
        Dim host As New AddInHost(AddInHost.ThreeTables())
        Assert.Single(AddInHost.Click(host.Ribbon.ButtonFour, DialogResult.Cancel))
        Assert.Equal(1, _book.Sheets.Count)
        Assert.Equal({"该文件尚未创建扫荡数据表，是否创建？", "已获取扫荡数据表坐标"}, AddInHost.Click(host.Ribbon.ButtonFour, DialogResult.OK))
        Dim index = _book.Sheets("扫荡数据")
        Assert.Equal(2, _book.Sheets.Count)
        Assert.Equal(2, index.Cells(2, 2).Value)
        Assert.Same(index, VSTO880.OfficeObjects.IndexSheet)
        Assert.Equal("Main", VSTO880.OfficeObjects.IndexTable(2, 1))
        VSTO880.OfficeObjects.IndexSheet = Nothing
        Assert.Equal({"已获取扫荡数据表坐标"}, AddInHost.Click(host.Ribbon.ButtonFour))
        Assert.Same(index, VSTO880.OfficeObjects.IndexSheet)
        Assert.Equal(2, _book.Sheets.Count)
        _excel.Quit()
        Assert.Equal({"该文件不存在，请先打开坐标表模板.xls"}, AddInHost.Click(host.Ribbon.ButtonFour))
    End Sub

    <Fact>
    Public Sub SyncBookmarksColoursEachBookmarkedCell()
        Dim doc = AddInHost.ThreeTables()
        doc.Bookmarks.Add("b_Main_C4", doc.Range(0, 2))
        doc.Bookmarks.Add("b_Other_C5", doc.Range(0, 2))
        Dim host As New AddInHost(doc)
        AddInHost.Click(host.Ribbon.ButtonFour, DialogResult.OK)
        Dim main = _book.Sheets("Main")
        Dim texts = AddInHost.Click(host.Ribbon.ButtonTwentyTwo)
        Assert.StartsWith("填写Excel已完成", Assert.Single(texts))
        Assert.Equal(CDbl(RGB(255, 255, 255)), main.Range("C4").Font.Color)
        Assert.Equal(0.0, main.Range("C5").Font.Color)
    End Sub

    ''' <summary>Sheet A1:B2 = a, b / c, d; column A black in both rows, B2 blue, so c is skipped.</summary>
    Private Sub FillSheet()
        Dim main = _book.Sheets("Main")
        main.Range("A1").Value = "a"
        main.Range("B1").Value = "b"
        main.Range("A2").Value = "c"
        main.Range("B2").Value = "d"
        main.Range("B1").Font.Color = RGB(255, 0, 0)
        main.Range("B2").Font.Color = RGB(0, 0, 255)
        _excel.Selection = main.Range("D5:E6")
    End Sub

    <Fact>
    Public Sub FillTableFromSheetCopiesIntoThePlainTable()
        FillSheet()
        Dim doc = AddInHost.ThreeTables()
        Dim table = doc.Tables(2)
        ' A table nested in another cell leaves the cursor's cell in the outer table, which is filled.
        table.Cell(2, 2).AddTable(1, 1)
        ' B1 is a formula; its value is written, not the formula.
        _book.Sheets("Main").Range("B1").Formula = "=LOWER(""B"")"
        table.Cell(2, 1).Text = "old"
        table.Cell(1, 2).Text = "xx"
        table.Cell(1, 2).HighlightColorIndex = Word.WdColorIndex.wdYellow
        Dim host As New AddInHost(doc)
        table.Cell(1, 1).Range.Select()
        host.Word.Selection.Collapse(1)
        host.Ribbon.ButtonEight.PerformClick()
        Assert.Equal({"a", "b", "old", "d"}, {table.Cell(1, 1).Text, table.Cell(1, 2).Text, table.Cell(2, 1).Text, table.Cell(2, 2).Text})
        Assert.Equal(Word.WdColorIndex.wdYellow, table.Cell(1, 2).HighlightColorIndex)
    End Sub

    <Fact>
    Public Sub FillTableFromSheetCopiesIntoTheNestedTableAtTheCursor()
        FillSheet()
        Dim doc = AddInHost.ThreeTables()
        Dim outer = doc.Tables(1).Cell(1, 1)
        outer.AddTable(1, 1)
        Dim nested = outer.AddTable(2, 3)
        nested.Cell(1, 2).Text = "keep"
        ' Row 1: a, b, x in the default colour, so b and x belong to a's run and are skipped.
        ' Row 2: c and d blue, so d is skipped; f has the colour of x above it and is not written.
        Dim main = _book.Sheets("Main")
        main.Range("B1").Font.Color = 0
        main.Range("C1").Value = "x"
        main.Range("A2").Font.Color = RGB(0, 0, 255)
        main.Range("C2").Value = "f"
        _excel.Selection = main.Range("D5:F6")
        Dim host As New AddInHost(doc)
        nested.Cell(1, 1).Range.Select()
        host.Word.Selection.Collapse(1)
        ' A skip that runs past the selection never returns, so the click gets a time limit.
        Assert.True(AddInHost.ClickReturns(host.Ribbon.ButtonEight), "FillTableFromSheet did not return")
        Assert.Equal({"a", "keep", "", "c", "", ""}, {nested.Cell(1, 1).Text, nested.Cell(1, 2).Text, nested.Cell(1, 3).Text, nested.Cell(2, 1).Text, nested.Cell(2, 2).Text, nested.Cell(2, 3).Text})
        Assert.Equal("2", nested.ID)
        Assert.True(host.Word.ScreenUpdating)
        Assert.True(_excel.ScreenUpdating)
    End Sub

    <Fact>
    Public Sub ExcelChangeChecksBehindTheLicenceAndInsertsRenamingBookmarks()
        Dim doc = AddInHost.ThreeTables()
        doc.Bookmarks.Add("REXCELMainRC5", doc.Range(0, 2))
        doc.Bookmarks.Add("REXCELMainRC2", doc.Range(3, 4))
        Dim host As New AddInHost(doc)
        Dim main = _book.Sheets("Main")
        main.Range("C5").Value = "moved"
        host.Ribbon.ButtonSeven.PerformClick()
        Dim form = AddInHost.OpenForm(Of WordAddIn1.excelchange)()
        Assert.Equal({"This command needs a registered copy or an active trial."}, AddInHost.Answer(Sub() form.RunButton.PerformClick()))
        ' Behind the check: the labels as Check fills them for a selection of C3:D4.
        form.SheetLabel.Text = "Main"
        form.CriteriaLabel.Text = "EXCELMain"
        form.RangeLabel.Text = "C3:D4"
        form.ModeComboBox.Text = "Before"
        form.ActionComboBox.Text = "Down"
        Assert.Equal({"Done, 1 Excel references "}, AddInHost.Answer(Sub() form.ApplyButton.PerformClick()))
        Assert.Equal("moved", main.Range("C7").Value)
        Assert.True(doc.Bookmarks.Exists("REXCELMainRC7"))
        Assert.True(doc.Bookmarks.Exists("REXCELMainRC2"))
        ' The renamed bookmark still matches the criterion, so a second Insert moves it again.
        Assert.Equal({"Done, 1 Excel references "}, AddInHost.Answer(Sub() form.ApplyButton.PerformClick()))
        Assert.Equal("moved", main.Range("C9").Value)
        Assert.True(doc.Bookmarks.Exists("REXCELMainRC9"))
        Assert.True(doc.Bookmarks.Exists("REXCELMainRC2"))
    End Sub

    <Fact>
    Public Sub ExcelChangeShiftsEachBookmarkOnceAndRemovesThoseInTheDeletedCells()
        Dim doc = AddInHost.ThreeTables()
        doc.Bookmarks.Add("REXCELMainRC5", doc.Range(0, 2))
        doc.Bookmarks.Add("REXCELMainRC7", doc.Range(3, 4))
        Dim host As New AddInHost(doc)
        host.Ribbon.ButtonSeven.PerformClick()
        Dim form = AddInHost.OpenForm(Of WordAddIn1.excelchange)()
        form.SheetLabel.Text = "Main"
        form.CriteriaLabel.Text = "EXCELMain"
        Dim apply = Function(range As String, mode As String, action As String)
                        form.RangeLabel.Text = range
                        form.ModeComboBox.Text = mode
                        form.ActionComboBox.Text = action
                        Return AddInHost.Answer(Sub() form.ApplyButton.PerformClick()).Single()
                    End Function
        ' C5 moves onto C7 before C7 has moved on to C9; both keep their own text.
        Assert.Equal("Done, 2 Excel references ", apply("C3:D4", "Before", "Down"))
        Assert.Equal({0, 3}, {doc.Bookmarks("REXCELMainRC7").Range.Start, doc.Bookmarks("REXCELMainRC9").Range.Start})
        ' A single checked cell inserts one row.
        Assert.Equal("Done, 1 Excel references ", apply("C8", "Before", "Down"))
        Assert.True(doc.Bookmarks.Exists("REXCELMainRC7"))
        Assert.True(doc.Bookmarks.Exists("REXCELMainRC10"))
        ' Deleting rows 7 and 8 removes the bookmarks on both; C10 moves up to C8.
        doc.Bookmarks.Add("REXCELMainRC8", doc.Range(5, 6))
        Assert.Equal("Done, 3 Excel references ", apply("C7:D8", "After", "Down"))
        Assert.Equal({"REXCELMainRC8"}, doc.Bookmarks.Cast(Of Word.Bookmark)().Select(Function(b) b.Name))
        Assert.Equal(3, doc.Bookmarks("REXCELMainRC8").Range.Start)
        ' Deleting C3:D8 upwards removes C8 on its last row; D12 moves up to D6.
        doc.Bookmarks.Add("REXCELMainRD12", doc.Range(0, 2))
        Assert.Equal("Done, 2 Excel references ", apply("C3:D8", "After", "Range Down"))
        Assert.Equal({"REXCELMainRD6"}, doc.Bookmarks.Cast(Of Word.Bookmark)().Select(Function(b) b.Name))
        ' Deleting C6:D6 leftwards removes D6 in its last column; E6 moves left to C6.
        doc.Bookmarks.Add("REXCELMainRE6", doc.Range(3, 4))
        Assert.Equal("Done, 2 Excel references ", apply("C6:D6", "After", "Range Right"))
        Assert.Equal({"REXCELMainRC6"}, doc.Bookmarks.Cast(Of Word.Bookmark)().Select(Function(b) b.Name))
    End Sub

    <Fact>
    Public Sub HiddenNameCommandsStopWhereTheNameIsNeeded()
        Dim host As New AddInHost(AddInHost.ThreeTables())
        Dim failure = Assert.ThrowsAny(Of Exception)(Sub() host.Ribbon.ButtonTen.PerformClick())
        Assert.Contains("-1402914185", failure.Message)
        AddInHost.Click(host.Ribbon.ButtonFour, DialogResult.OK)
        Dim doc = host.Word.ActiveDocument
        doc.Tables(1).Cell(1, 1).Range.Select()
        host.Word.Selection.Collapse(1)
        _excel.Selection = _book.Sheets("Main").Range("A1:A2")
        ' Its errors are skipped one by one, so it still ends by turning screen updating back on.
        ' What it writes lands in the selection's shape: two rows of one column.
        host.Ribbon.ButtonThree.PerformClick()
        Assert.True(host.Word.ScreenUpdating)
        Assert.True(_excel.ScreenUpdating)
        Assert.NotEqual("", doc.Tables(1).Cell(2, 1).Text)
        Assert.Equal("", doc.Tables(1).Cell(1, 2).Text)
        ' In a nested table its run count stops at the selection's last column.
        Dim nested = doc.Tables(3).Cell(1, 1).AddTable(2, 2)
        nested.Cell(1, 1).Range.Select()
        host.Word.Selection.Collapse(1)
        Assert.True(AddInHost.ClickReturns(host.Ribbon.ButtonThree), "FillTableFromExcel did not return")
        _excel.Quit()
        Assert.Equal({"Code Sheet is missing."}, AddInHost.Click(host.Ribbon.ButtonThree))
    End Sub
End Class
