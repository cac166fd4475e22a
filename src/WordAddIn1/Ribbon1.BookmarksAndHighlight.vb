' Handles four ribbon buttons that work on the active Word document and, for one of them, on the
' workbook open in a running Excel. One button removes every bookmark, hidden ones included, after
' asking for confirmation. Another walks the document's bookmarks, reads a sheet key and a cell
' address from each bookmark name, maps the key to a worksheet through OfficeObjects.IndexTable,
' and sets that cell's font color. A third reports Word's current default highlight color, and a
' fourth opens the 微信 form. Each handler that starts with On Error Resume Next skips a failing
' step and carries on.
Imports Word = Microsoft.Office.Interop.Word
Imports Excel = Microsoft.Office.Interop.Excel
Imports Microsoft.Office.Tools.Ribbon

Namespace WordAddIn1
    Partial Public Class Ribbon1
        Inherits Microsoft.Office.Tools.Ribbon.RibbonBase

        Private Sub DeleteBookmarks(sender As Object, e As RibbonControlEventArgs) Handles ButtonSeventeen.Click
            On Error Resume Next
            Dim myWord As Word.Application
            myWord = Globals.ThisAddIn.Application
            ' Setting ShowHidden first puts hidden bookmarks into the collection as well, so the
            ' count and the deletion below cover them too.
            myWord.ActiveDocument.Bookmarks.ShowHidden = True
            Dim result As Object
            result = MsgBox("清除书签将把所有已添加书签全部去掉，对已添加内容没影响。你确定要清除吗？", MsgBoxStyle.OkCancel)
            ' Cancel leaves every bookmark in place; OK falls through to the deletion loop.
            If result = MsgBoxResult.Cancel Then
                Exit Sub
            End If
            ' From the last one back, so each deletion leaves the ones still to come in place.
            For i = myWord.ActiveDocument.Bookmarks.Count To 1 Step -1
                ' Under Resume Next, a bookmark that fails to delete is left as it is and the loop
                ' goes on to the lower indexes.
                myWord.ActiveDocument.Bookmarks(i).Delete()
            Next
            MsgBox("书签已清除。", vbOKOnly)
        End Sub

        Private Sub SyncBookmarksToWorkbook(sender As Object, e As RibbonControlEventArgs) Handles ButtonTwentyTwo.Click
            On Error Resume Next

            Dim sTime As Object
            ' Timer gives seconds since midnight; the difference taken at the end is shown rounded
            ' to whole seconds.
            sTime = DateAndTime.Timer
            Dim oXLApp As Excel.Application

            Dim oWB As Excel.Workbook
            ' Attaches to an already running Excel. Under Resume Next a failure leaves oXLApp
            ' and oWB unset, and the check below ends the command.
            oXLApp = DirectCast(GetObject(, "Excel.Application"), Excel.Application)
            oWB = oXLApp.ActiveWorkbook
            If oWB Is Nothing Then
                MsgBox("该文件不存在，请先打开坐标表模板.xls")
                Exit Sub
            End If

            Dim xl_sheet, exceltext, runsheet As String
            Dim myWord As Word.Application
            myWord = Globals.ThisAddIn.Application
            Dim Count As Integer

            ' CountA finding exactly one non-empty cell in IndexSheet is taken to mean no
            ' information has been entered, and the sync is skipped with a message.
            If oWB.Application.WorksheetFunction.CountA(OfficeObjects.IndexSheet) = 1 Then
                MsgBox("没有输入信息表")
            Else
                Dim ProgressBar1 As New progress1()
                '添加进度条
                ProgressBar1.Show()
                ProgressBar1.TopMost = True

                ' Screen updating is paused in both applications for the loop; because errors
                ' resume at the next line, execution still reaches the lines that turn it back on.
                myWord.Application.ScreenUpdating = False
                oWB.Application.ScreenUpdating = False

                ProgressBar1.ProgressBar.Minimum = 0
                ' The bar's maximum is the bookmark count, so Count reaches it on the last
                ' bookmark.
                ProgressBar1.ProgressBar.Maximum = myWord.ActiveDocument.Bookmarks().Count

                Dim mybookmark As Object
                For Each mybookmark In myWord.ActiveDocument.Bookmarks
                    '写入书签
                    Count = Count + 1
                    ProgressBar1.ProgressBar.Value = Count

                    ' Shows the percentage of bookmarks handled, rounded by the "0" format; for
                    ' example, 3 of 7 gives 42.857 and shows "43 %".
                    ProgressBar1.StatusLabel.Text = Format((Count * 100 / ProgressBar1.ProgressBar.Maximum), "0") + " %"

                    ' DoEvents lets the progress form repaint and handle messages while this loop
                    ' holds the UI thread.
                    Application.DoEvents()
                    ' Only names with at least three underscore-separated parts are used. For a
                    ' name like x_Sheet1_B4, part 1 is the sheet key Sheet1 and part 2 is the
                    ' range address B4, and any further parts are ignored.
                    If UBound(Split(mybookmark.Name, "_")) >= 2 Then
                        xl_sheet = Split(mybookmark.Name, "_")(1)
                        exceltext = Split(mybookmark.Name, "_")(2)
                        For k = 1 To OfficeObjects.IndexSheet.Columns.Count
                            ' Row 1 of IndexTable holds Like patterns for the sheet key,
                            ' and row 2 holds the worksheet name for that column. The first
                            ' matching column wins.
                            If xl_sheet Like OfficeObjects.IndexTable(1, k) Then
                                runsheet = OfficeObjects.IndexTable(2, k)
                                ' The color is set twice, and the later assignment is the one that
                                ' stays, leaving the cell text white. If the worksheet name or the
                                ' address is not valid, the error is skipped and the loop moves
                                ' on.
                                oWB.Sheets(runsheet).Range(exceltext).Font.Color = RGB(0, 0, 0) '恢复设计
                                oWB.Sheets(runsheet).Range(exceltext).Font.Color = RGB(255, 255, 255)
                                Exit For
                            Else
                                ' A non-matching column clears runsheet, so it ends up empty
                                ' whenever no column matched the key.
                                runsheet = String.Empty
                            End If
                        Next k
                    End If
                Next
                myWord.Application.ScreenUpdating = True
                oWB.Application.ScreenUpdating = True
                ProgressBar1.Close()
                MsgBox("填写Excel已完成，耗时：" & Format(DateAndTime.Timer - sTime, "0") & " 秒  ")
            End If
        End Sub

        Private Sub ShowHighlightColor(sender As Object, e As RibbonControlEventArgs) Handles ButtonTwenty.Click
            On Error Resume Next
            Dim myWord As Word.Application
            myWord = Globals.ThisAddIn.Application

            ' Select Case True runs the first Case whose comparison is true. Each branch reports
            ' one WdColorIndex value and assigns that same value back, leaving the option as it
            ' was, while a value not listed falls to Case Else.
            Select Case True
                Case myWord.Options.DefaultHighlightColorIndex = Word.WdColorIndex.wdYellow
                    MsgBox("当前的高亮颜色是黄色", vbOKOnly)
                    myWord.Options.DefaultHighlightColorIndex = Word.WdColorIndex.wdYellow
                Case myWord.Options.DefaultHighlightColorIndex = Word.WdColorIndex.wdBrightGreen
                    MsgBox("当前的高亮颜色是浅绿", vbOKOnly)
                    myWord.Options.DefaultHighlightColorIndex = Word.WdColorIndex.wdBrightGreen
                Case myWord.Options.DefaultHighlightColorIndex = Word.WdColorIndex.wdTurquoise
                    MsgBox("当前的高亮颜色是青绿", vbOKOnly)
                    myWord.Options.DefaultHighlightColorIndex = Word.WdColorIndex.wdTurquoise
                Case myWord.Options.DefaultHighlightColorIndex = Word.WdColorIndex.wdPink
                    MsgBox("当前的高亮颜色是粉红", vbOKOnly)
                    myWord.Options.DefaultHighlightColorIndex = Word.WdColorIndex.wdPink
                Case myWord.Options.DefaultHighlightColorIndex = Word.WdColorIndex.wdBlue
                    MsgBox("当前的高亮颜色是蓝色", vbOKOnly)
                    myWord.Options.DefaultHighlightColorIndex = Word.WdColorIndex.wdBlue
                Case myWord.Options.DefaultHighlightColorIndex = Word.WdColorIndex.wdRed
                    MsgBox("当前的高亮颜色是红色", vbOKOnly)
                    myWord.Options.DefaultHighlightColorIndex = Word.WdColorIndex.wdRed
                Case myWord.Options.DefaultHighlightColorIndex = Word.WdColorIndex.wdDarkBlue
                    MsgBox("当前的高亮颜色是深蓝", vbOKOnly)
                    myWord.Options.DefaultHighlightColorIndex = Word.WdColorIndex.wdDarkBlue
                Case myWord.Options.DefaultHighlightColorIndex = Word.WdColorIndex.wdTeal
                    MsgBox("当前的高亮颜色是深青绿", vbOKOnly)
                    myWord.Options.DefaultHighlightColorIndex = Word.WdColorIndex.wdTeal
                Case myWord.Options.DefaultHighlightColorIndex = Word.WdColorIndex.wdGreen
                    MsgBox("当前的高亮颜色是绿色", vbOKOnly)
                    myWord.Options.DefaultHighlightColorIndex = Word.WdColorIndex.wdGreen
                Case myWord.Options.DefaultHighlightColorIndex = Word.WdColorIndex.wdViolet
                    MsgBox("当前的高亮颜色是褐紫", vbOKOnly)
                    myWord.Options.DefaultHighlightColorIndex = Word.WdColorIndex.wdViolet
                Case myWord.Options.DefaultHighlightColorIndex = Word.WdColorIndex.wdDarkRed
                    MsgBox("当前的高亮颜色是褐紫", vbOKOnly)
                    myWord.Options.DefaultHighlightColorIndex = Word.WdColorIndex.wdDarkRed
                Case myWord.Options.DefaultHighlightColorIndex = Word.WdColorIndex.wdDarkYellow
                    MsgBox("当前的高亮颜色是褐紫", vbOKOnly)
                    myWord.Options.DefaultHighlightColorIndex = Word.WdColorIndex.wdDarkYellow
                Case myWord.Options.DefaultHighlightColorIndex = Word.WdColorIndex.wdGray50
                    MsgBox("当前的高亮颜色是褐紫", vbOKOnly)
                    myWord.Options.DefaultHighlightColorIndex = Word.WdColorIndex.wdGray50
                Case myWord.Options.DefaultHighlightColorIndex = Word.WdColorIndex.wdGray25
                    MsgBox("当前的高亮颜色是褐紫", vbOKOnly)
                    myWord.Options.DefaultHighlightColorIndex = Word.WdColorIndex.wdGray25
                Case myWord.Options.DefaultHighlightColorIndex = Word.WdColorIndex.wdBlack
                    MsgBox("当前的高亮颜色是褐紫", vbOKOnly)
                    myWord.Options.DefaultHighlightColorIndex = Word.WdColorIndex.wdBlack
                Case myWord.Options.DefaultHighlightColorIndex = Word.WdColorIndex.wdAuto
                    MsgBox("当前的高亮颜色是默认黑色", vbOKOnly)
                    myWord.Options.DefaultHighlightColorIndex = Word.WdColorIndex.wdAuto
                Case Else
                    MsgBox("输入行不是有效的值", vbOKOnly)
            End Select

        End Sub

        Private Sub OnPlaceholderClick(sender As Object, e As RibbonControlEventArgs) Handles FirstButton.Click

        End Sub

        Private Sub OpenWeChatForm(sender As Object, e As RibbonControlEventArgs) Handles ButtonEighteen.Click
            ' Each click creates a new form instance, so repeated clicks open separate windows;
            ' TopMost keeps the form above other windows.
            Dim new_wchat As New 微信()
            new_wchat.Show()
            new_wchat.TopMost = True

        End Sub

    End Class
End Namespace
