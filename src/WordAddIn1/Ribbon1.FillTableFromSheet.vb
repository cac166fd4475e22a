' Copies text from the active Excel workbook into the Word table that holds the cursor, starting
' at the cursor's cell. It attaches to a running Excel instance and takes its row and column
' counts from the Excel selection. It then reads that many sheet cells, starting at row 1, column
' 1 of the active sheet. The outer table's index is found first; when the cursor sits in a nested
' table, that nested table is the target instead. Screen updating is switched off in both
' applications for the copy and switched back on at the end.
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Tools.Ribbon

Namespace WordAddIn1
Partial Public Class Ribbon1
    Inherits RibbonBase

    Private Sub FillTableFromSheet(ByVal sender As Object, ByVal e As RibbonControlEventArgs) Handles ButtonEight.Click

        ' Any failing call is skipped and the next statement runs, so the procedure never raises
        ' an error to the ribbon.
        On Error Resume Next

        Dim appWord As Word.Application = Globals.ThisAddIn.Application

        Dim Excel As Excel.Application
        ' With no path given, GetObject attaches to an already running Excel instance rather than
        ' starting one.
        Excel = GetObject(, "Excel.Application")
        Dim wbExcel As Excel.Workbook
        wbExcel = Excel.ActiveWorkbook

        appWord.Application.ScreenUpdating = False
        wbExcel.Application.ScreenUpdating = False

        Dim RC As Word.Selection
        RC = appWord.Selection

        Dim index As Integer
        Dim xr As Integer
        Dim yr As Integer
        Dim a As Integer
        Dim row As Integer
        Dim col As Integer
        Dim wdTable As Integer
        Dim i As Integer

        Dim rng As Word.Range

        ' Only a plain insertion point inside a table starts the copy; otherwise wdTable stays 0
        ' and nothing is written.
        If (RC.Information(Word.WdInformation.wdWithInTable) And RC.Type = Word.WdSelectionType.wdSelectionIP) Then
            Dim doc1 As Word.Document
            doc1 = appWord.ActiveDocument
            ' Spanning from the document start to the end of the cursor's table makes the table
            ' count equal that table's index, e.g. a cursor in the third top-level table gives 3.
            rng = doc1.Range(0, RC.Tables(1).Range.End)

            wdTable = rng.Tables.Count
        End If
        ' The stored selection is released; later steps read appWord.Selection afresh.
        RC = Nothing

        If wdTable > 0 Then
            ' A table without nested tables, or a cursor in the outer table itself, is filled
            ' directly; a cursor in a nested table fills that nested table.
            If appWord.ActiveDocument.Tables(wdTable).Tables.Count = 0 OrElse appWord.Selection.Tables(1).NestingLevel = 1 Then
                ' The end row and column of the insertion point are the cursor cell, which becomes
                ' the top-left target cell; sheet cell (index, i) lands in Word cell (xr + index -
                ' 1, yr + i - 1).
                xr = appWord.Selection.Range.Information(Word.WdInformation.wdEndOfRangeRowNumber)
                yr = appWord.Selection.Range.Information(Word.WdInformation.wdEndOfRangeColumnNumber)
                row = wbExcel.Application.Selection.Rows.Count
                col = wbExcel.Application.Selection.Columns.Count
                For index = 1 To row
                    For i = 1 To col
                        If i <= col - a Then
                            ' A sheet cell is written only when its font colour differs from the
                            ' cell directly above it.
                            If wbExcel.ActiveSheet.Cells(index, i).Font.Color <> wbExcel.ActiveSheet.Cells(index - 1, i).Font.Color Then
                                If wbExcel.ActiveSheet.Cells(index, i + a).FormulaR1C1 IsNot Nothing Then
                                    ' In cells carrying the default highlight colour, the old text
                                    ' is deleted with keystrokes and the new text typed at the
                                    ' cell start, rather than replacing Range.Text.
                                    If appWord.ActiveDocument.Tables(wdTable).Cell(xr + index - 1, yr + i - 1).Range.HighlightColorIndex = appWord.Options.DefaultHighlightColorIndex And appWord.Options.DefaultHighlightColorIndex <> 0 Then
                                        Dim tara As Integer
                                        tara = Len(appWord.ActiveDocument.Tables(wdTable).Cell(xr + index - 1, yr + i - 1).Range.Text)
                                        appWord.ActiveDocument.Tables(wdTable).Cell(xr + index - 1, yr + i - 1).Range.Select()
                                        appWord.Selection.Collapse(1)
                                        ' A cell's range text ends in the two-character
                                        ' end-of-cell mark, so deleting until length 2 leaves only
                                        ' that mark, e.g. "abc" gives length 5 and three
                                        ' deletions.
                                        While tara > 2
                                            appWord.Selection.MoveRight(Word.WdUnits.wdCharacter, 1)
                                            appWord.Selection.TypeBackspace()
                                            tara = tara - 1
                                        End While
                                        appWord.ActiveDocument.Tables(wdTable).Cell(xr + index - 1, yr + i - 1).Range.Select()
                                        appWord.Selection.Collapse(1)
                                        appWord.Selection.TypeText(Trim(wbExcel.ActiveSheet.Cells(index, i + a).Text))
                                    Else
                                        appWord.ActiveDocument.Tables(wdTable).Cell(xr + index - 1, yr + i - 1).Range.Text = Trim(wbExcel.ActiveSheet.Cells(index, i + a).Text)
                                    End If
                                End If
                            End If
                        End If
                    Next i
                    a = 0
                Next index
            Else
                ' Each nested table's ID is set to its position, so the ID read from the selected
                ' nested table later indexes it within the outer table's Tables collection.
                For i = 1 To appWord.ActiveDocument.Tables(wdTable).Tables.Count
                    appWord.ActiveDocument.Tables(wdTable).Tables(i).ID = i
                Next i
                xr = appWord.Selection.Range.Information(Word.WdInformation.wdEndOfRangeRowNumber)
                yr = appWord.Selection.Range.Information(Word.WdInformation.wdEndOfRangeColumnNumber)
                row = wbExcel.Application.Selection.Rows.Count
                col = wbExcel.Application.Selection.Columns.Count
                For index = 1 To row
                    For i = 1 To col
                        If i <= col - a Then
                            If wbExcel.ActiveSheet.Cells(index, i + a).Font.Color <> wbExcel.ActiveSheet.Cells(index - 1, i + a).Font.Color Then
                                If wbExcel.ActiveSheet.Cells(index, i + a).FormulaR1C1 IsNot Nothing Then
                                    If appWord.ActiveDocument.Tables(wdTable).Tables(appWord.Selection.Tables(1).ID).Cell(xr + index - 1, yr + i - 1).Range.HighlightColorIndex = appWord.Options.DefaultHighlightColorIndex And appWord.Options.DefaultHighlightColorIndex <> 0 Then
                                        Dim tara As Integer
                                        tara = Len(appWord.ActiveDocument.Tables(wdTable).Tables(appWord.Selection.Tables(1).ID).Cell(xr + index - 1, yr + i - 1).Range.Text)
                                        appWord.ActiveDocument.Tables(wdTable).Tables(appWord.Selection.Tables(1).ID).Cell(xr + index - 1, yr + i - 1).Range.Select()
                                        appWord.Selection.Collapse(1)
                                        While tara > 2
                                            appWord.Selection.MoveRight(Word.WdUnits.wdCharacter, 1)
                                            appWord.Selection.TypeBackspace()
                                            tara = tara - 1
                                        End While
                                        appWord.ActiveDocument.Tables(wdTable).Tables(appWord.Selection.Tables(1).ID).Cell(xr + index - 1, yr + i - 1).Range.Select()
                                        appWord.Selection.Collapse(1)
                                        appWord.Selection.TypeText(Trim(wbExcel.ActiveSheet.Cells(index, i + a).Text))
                                    Else
                                        appWord.ActiveDocument.Tables(wdTable).Tables(appWord.Selection.Tables(1).ID).Cell(xr + index - 1, yr + i - 1).Range.Text = Trim(wbExcel.ActiveSheet.Cells(index, i + a).Text)
                                    End If
                                End If
                            End If
                        End If
                        ' Adjacent cells with the same font colour are merged into one Word column
                        ' by advancing a past the run. For example, with 4 columns coloured R, R,
                        ' B, G: a becomes 1 after column 1, so Word columns yr+1 and yr+2 receive
                        ' sheet columns 3 and 4, and i = 4 is skipped by the i <= col - a test.
                        Do While i + a < col AndAlso wbExcel.ActiveSheet.Cells(index, i + a).Font.Color = wbExcel.ActiveSheet.Cells(index, i + 1 + a).Font.Color
                            a = a + 1
                        Loop
                    Next i
                    ' The column shift applies only within one row and is cleared before the next.
                    a = 0
                Next index
            End If
        End If


        ' Restores the screen updating that was switched off before the copy.
        appWord.Application.ScreenUpdating = True
        wbExcel.Application.ScreenUpdating = True


    End Sub


    Private Sub OnRibbonActionOne(ByVal sender As Object, ByVal e As RibbonControlEventArgs) Handles FifthButton.Click

    End Sub


    Private Sub OnRibbonActionTwo(ByVal sender As Object, ByVal e As RibbonControlEventArgs) Handles SixthButton.Click


    End Sub


End Class
End Namespace
