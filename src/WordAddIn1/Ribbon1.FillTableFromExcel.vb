' Copies the block selected in a running Excel workbook into the Word table under the cursor, one
' Excel cell per Word cell, and writes each entry as "<tag>formula" followed by a resource string.
' The method attaches to Excel and takes the block's size from Excel's selection. Each cell whose
' formula differs from the cell above it has its value matched against the Like patterns in row 2
' of OfficeObjects.IndexTable, and the tag comes from row 1 of the matching column. A plain table,
' or the outer table of a nested pair, is filled directly. When the cursor sits in a nested table,
' the nested tables are first numbered by ID so that the cursor's table can be found again. Screen
' updating is switched off in both applications during the copy and restored afterwards.
Imports Microsoft.Office.Tools.Ribbon
Imports Microsoft.Office.Interop


Namespace WordAddIn1
Partial Public Class Ribbon1
    Inherits RibbonBase

    ''' <summary>
    ''' Runs on the ribbon button click. It needs Excel already running with a range selected in the
    ''' active workbook, and the Word cursor placed as an insertion point inside a table.
    ''' </summary>
    Private Sub FillTableFromExcel(ByVal sender As Object, ByVal e As RibbonControlEventArgs) Handles ButtonThree.Click
        ' Any failing call is skipped and execution goes on with the next statement, so later
        ' steps see whatever values earlier steps left, and the screen updating at the end is
        ' still restored.
        On Error Resume Next

        Dim WdApp As Word.Application = Globals.ThisAddIn.Application
        Dim Selection As Word.Selection
        Dim ExcelApp As Excel.Application
        Dim ExcelWkBk As Excel.Workbook
        Dim NumberOfColumns, NumberOfRows As Integer
        Dim Row, Col As Integer
        Dim text As String
        Dim CellValue As String
        Dim CellContent As String
        Dim WordTableIndex, WordColm, WordRow As Integer
        Dim length As Integer
        Dim Table As Word.Range
        Dim i As Integer

        ' Leaving the path empty makes GetObject attach to an Excel instance that is already
        ' running. If none is running, the call fails, ExcelApp stays Nothing, and the next step
        ' leaves ExcelWkBk as Nothing, which shows the message below.
        ExcelApp = GetObject(, "Excel.Application")

        ExcelWkBk = ExcelApp.ActiveWorkbook
        If ExcelWkBk Is Nothing Then
            MsgBox("Code Sheet is missing.")
            Exit Sub
        End If
        ' A CountA result of exactly 1 over the index sheet stops the run with a message. Any
        ' other count, including 0, goes on to the copy.
        If (ExcelWkBk.Application.WorksheetFunction.CountA(OfficeObjects.IndexSheet)) = 1 Then
            MsgBox("Nothing Found in Worksheet Range D1 to G1, Please enter value.")
        Else
            ' Screen updating is turned off in both applications because every cell is written
            ' separately. It is turned back on after the table work, whichever branch ran.
            WdApp.Application.ScreenUpdating = False
            ExcelWkBk.Application.ScreenUpdating = False

            Selection = WdApp.Selection


            ' Discover if the cursor is in the table.

            If Selection.Information(Word.WdInformation.wdWithInTable) And Selection.Type = Word.WdSelectionType.wdSelectionIP Then
                ' This block is reached only for a collapsed insertion point inside a table. With
                ' a selection that spans text, WordTableIndex stays 0 and nothing is filled.
                Dim Doc As Word.Document = WdApp.ActiveDocument
                Dim start As Object = 0
                Dim TableRange As Word.Range = Selection.Tables(1).Range
                Dim last As Object = TableRange.End
                Dim Tabelrng As Word.Range
                ' The range runs from the document start to the end of the cursor's table, so its
                ' table count serves as the index into Document.Tables. For example, a cursor in
                ' the third table gives 3.
                Tabelrng = Doc.Range(start, last)
                TableRange.End = last
                Table = Tabelrng
                WordTableIndex = Table.Tables.Count
            End If

            Selection = Nothing
            ' A zero index means the cursor was not at an insertion point in a table, so the whole
            ' fill is skipped.
            If WordTableIndex > 0 Then

                ' 0805 for column inside table 
                ' A cursor in the outer table itself, beside nested tables, fills the outer table.
                If WdApp.ActiveDocument.Tables(WordTableIndex).Tables.Count = 0 OrElse WdApp.Selection.Tables(1).NestingLevel = 1 Then

                    ' The cursor cell's row and column are the anchor: Word cell (Row + WordRow -
                    ' 1, Col + WordColm - 1), so with the cursor at row 2, column 3, Row = 1 and
                    ' Col = 1 land in cell (2, 3).
                    WordRow = WdApp.Selection.Range.Information(Word.WdInformation.wdEndOfRangeRowNumber)

                    WordColm = WdApp.Selection.Range.Information(Word.WdInformation.wdEndOfRangeColumnNumber)

                    ' The block's size comes from Excel's selection. The cells themselves are read
                    ' with Cells(Row, Col) on an object reached from the active sheet through two
                    ' resource-named properties.
                    NumberOfColumns = ExcelWkBk.Application.Selection.Columns.Count
                    NumberOfRows = ExcelWkBk.Application.Selection.Rows.Count

                    For Row = 1 To NumberOfRows
                        For Col = 1 To NumberOfColumns

                            ' In this branch the run counter i is only ever reset to 0, so every
                            ' column passes this test.
                            If Col <= NumberOfColumns - i Then
                                ' A cell is written only when its formula differs from the one
                                ' directly above it. For example, the same formula down rows 1 to
                                ' 3 of a column is written once, for row 1.
                                If CallByName(CallByName(CallByName(ExcelWkBk.Application.ActiveSheet, ResourceStrings.GetResourceString(-1402914185), CallType.Get), ResourceStrings.GetResourceString(-1402914203), CallType.Get).Cells(Row, Col), ResourceStrings.GetResourceString(-1402914535), CallType.Get).formula <> CallByName(CallByName(CallByName(ExcelWkBk.Application.ActiveSheet, ResourceStrings.GetResourceString(-1402914185), CallType.Get), ResourceStrings.GetResourceString(-1402914203), CallType.Get).Cells(Row - 1, Col), ResourceStrings.GetResourceString(-1402914535), CallType.Get).formula Then

                                    ' The value that is matched is read through two more
                                    ' resource-named properties of the same cell.
                                    CellValue = CStr(CallByName(CallByName(CallByName(CallByName(ExcelWkBk.Application.ActiveSheet, ResourceStrings.GetResourceString(-1402914185), CallType.Get), ResourceStrings.GetResourceString(-1402914203), CallType.Get).Cells(Row, Col + i), ResourceStrings.GetResourceString(-1402914551), CallType.Get), ResourceStrings.GetResourceString(-1402916962), CallType.Get))
                                    ' The first column whose pattern matches ends the scan,
                                    ' because every branch after a match exits the loop, whether
                                    ' or not anything is written.
                                    For h As Object = 1 To OfficeObjects.IndexSheet.Columns.Count
                                        If CellValue Like OfficeObjects.IndexTable(2, h) Then
                                            text = CStr(OfficeObjects.IndexTable(1, h))

                                            ' Every "=" is removed, so "=B2*2" becomes "B2*2".
                                            CellContent = Replace(CallByName(CallByName(ExcelWkBk.Application.ActiveSheet, ResourceStrings.GetResourceString(-1402914185), CallType.Get), ResourceStrings.GetResourceString(-1402914203), CallType.Get).Cells(Row, Col + i).formula, "=", String.Empty)

                                            ' Another resource-named property of the cell must be
                                            ' set. If it is Nothing, the scan still stops, but
                                            ' nothing is written.
                                            If CallByName(CallByName(CallByName(ExcelWkBk.Application.ActiveSheet, ResourceStrings.GetResourceString(-1402914185), CallType.Get), ResourceStrings.GetResourceString(-1402914203), CallType.Get).Cells(Row, Col + i), ResourceStrings.GetResourceString(-1402914372), CallType.Get) Is Nothing = False Then

                                                ' A cell highlighted in Word's default highlight
                                                ' colour is rewritten by keystrokes through the
                                                ' selection. The test against 0 excludes
                                                ' wdNoHighlight. Any other cell has its Range.Text
                                                ' replaced in one assignment.
                                                If WdApp.ActiveDocument.Tables(WordTableIndex).Cell(Row + WordRow - 1, Col + WordColm - 1).Range.HighlightColorIndex = WdApp.Options.DefaultHighlightColorIndex And WdApp.Options.DefaultHighlightColorIndex <> 0 Then
                                                    ' A cell's range text ends with the two-character
                                                    ' end-of-cell mark, so the loop deletes length - 2
                                                    ' characters. For example, "abc" gives a length of
                                                    ' 5, and the loop runs 3 times.
                                                    length = Len(WdApp.ActiveDocument.Tables(WordTableIndex).Cell(Row + WordRow - 1, Col + WordColm - 1).Range.Text)
                                                    WdApp.ActiveDocument.Tables(WordTableIndex).Cell(Row + WordRow - 1, Col + WordColm - 1).Range.Select()
                                                    ' Collapse(1) collapses to the start, putting the
                                                    ' insertion point before the cell's first character.
                                                    WdApp.Selection.Collapse(1)

                                                    Do While length > 2
                                                        ' Each pass moves one character right and backspaces
                                                        ' over it, so deletion always happens at the cell's
                                                        ' start.
                                                        WdApp.Selection.MoveRight(Word.WdUnits.wdCharacter, 1)
                                                        WdApp.Selection.TypeBackspace()
                                                        length = length - 1
                                                    Loop

                                                    ' The empty cell is selected again and collapsed so
                                                    ' that the typing starts at its beginning.
                                                    WdApp.ActiveDocument.Tables(WordTableIndex).Cell(Row + WordRow - 1, Col + WordColm - 1).Range.Select()
                                                    WdApp.Selection.Collapse(1)

                                                    ' For example, tag "Price" and formula "=B2*2"
                                                    ' produce "<Price>B2*2" followed by the trailing
                                                    ' resource text.
                                                    WdApp.Selection.TypeText(Chr(60) & text & Chr(62) & CellContent & ResourceStrings.GetResourceString(-1402914599)) 'Chr(60) is "<" (means the left point), Chr(62) is ">" (means the right point)
                                                    Exit For
                                                Else
                                                    ' The whole cell content is replaced with the same
                                                    ' entry that the highlighted path types.
                                                    WdApp.ActiveDocument.Tables(WordTableIndex).Cell(Row + WordRow - 1, Col + WordColm - 1).Range.Text = Chr(60) & text & Chr(62) & CellContent & ResourceStrings.GetResourceString(-1402914599)
                                                    Exit For
                                                End If
                                            Else
                                                Exit For
                                            End If

                                        End If
                                        ' This line is reached only for columns that did not
                                        ' match, since every match leaves the loop before it.
                                        text = String.Empty
                                    Next h
                                End If
                            End If


                        Next Col
                        ' The run counter starts again for each row.
                        i = 0

                    Next Row

                    ' 0805 for table in table 
                Else
                    ' Each directly nested table gets its position as its ID. Later, the cursor
                    ' table's ID is converted back to an index, so a cursor in the second nested
                    ' table selects Tables(2).
                    For d = 1 To WdApp.ActiveDocument.Tables(WordTableIndex).Tables.Count
                        WdApp.ActiveDocument.Tables(WordTableIndex).Tables(d).ID = d
                    Next d

                    ' The row and column are now positions inside the nested table that holds the
                    ' cursor, and they anchor the same Row/Col offsets as the outer-table branch.
                    WordRow = WdApp.Selection.Range.Information(Word.WdInformation.wdEndOfRangeRowNumber)

                    WordColm = WdApp.Selection.Range.Information(Word.WdInformation.wdEndOfRangeColumnNumber)


                    NumberOfColumns = ExcelWkBk.Application.Selection.Columns.Count
                    NumberOfRows = ExcelWkBk.Application.Selection.Rows.Count


                    For Row = 1 To NumberOfRows
                        For Col = 1 To NumberOfColumns

                            If Col <= NumberOfColumns - i Then
                                ' Unlike the outer-table branch, both compared cells are shifted
                                ' by i. The cell at Col + i is checked against the cell above it,
                                ' so columns covered by a run are skipped over.
                                If CallByName(CallByName(CallByName(ExcelWkBk.Application.ActiveSheet, ResourceStrings.GetResourceString(-1402914185), CallType.Get), ResourceStrings.GetResourceString(-1402914203), CallType.Get).Cells(Row, Col + i), ResourceStrings.GetResourceString(-1402914535), CallType.Get).formula <> CallByName(CallByName(CallByName(ExcelWkBk.Application.ActiveSheet, ResourceStrings.GetResourceString(-1402914185), CallType.Get), ResourceStrings.GetResourceString(-1402914203), CallType.Get).Cells(Row - 1, Col + i), ResourceStrings.GetResourceString(-1402914535), CallType.Get).formula Then

                                    ' The value, the tag lookup and the formula text follow the
                                    ' same steps as the outer-table branch, but read column Col +
                                    ' i.
                                    CellValue = CStr(CallByName(CallByName(CallByName(CallByName(ExcelWkBk.Application.ActiveSheet, ResourceStrings.GetResourceString(-1402914185), CallType.Get), ResourceStrings.GetResourceString(-1402914203), CallType.Get).Cells(Row, Col + i), ResourceStrings.GetResourceString(-1402914551), CallType.Get), ResourceStrings.GetResourceString(-1402916962), CallType.Get))
                                    For h As Object = 1 To OfficeObjects.IndexSheet.Columns.Count
                                        If CellValue Like OfficeObjects.IndexTable(2, h) Then
                                            text = CStr(OfficeObjects.IndexTable(1, h))

                                            CellContent = Replace(CallByName(CallByName(ExcelWkBk.Application.ActiveSheet, ResourceStrings.GetResourceString(-1402914185), CallType.Get), ResourceStrings.GetResourceString(-1402914203), CallType.Get).Cells(Row, Col + i).formula, "=", String.Empty)

                                            If CallByName(CallByName(CallByName(ExcelWkBk.Application.ActiveSheet, ResourceStrings.GetResourceString(-1402914185), CallType.Get), ResourceStrings.GetResourceString(-1402914203), CallType.Get).Cells(Row, Col + i), ResourceStrings.GetResourceString(-1402914372), CallType.Get) Is Nothing = False Then

                                                ' The target is the nested table whose position
                                                ' equals the cursor table's ID, and the highlight
                                                ' test chooses the write path as before.
                                                If WdApp.ActiveDocument.Tables(WordTableIndex).Tables(WdApp.Selection.Tables(1).ID).Cell(Row + WordRow - 1, Col + WordColm - 1).Range.HighlightColorIndex = WdApp.Options.DefaultHighlightColorIndex And WdApp.Options.DefaultHighlightColorIndex <> 0 Then
                                                    length = Len(WdApp.ActiveDocument.Tables(WordTableIndex).Tables(WdApp.Selection.Tables(1).ID).Cell(Row + WordRow - 1, Col + WordColm - 1).Range.Text)
                                                    WdApp.ActiveDocument.Tables(WordTableIndex).Tables(WdApp.Selection.Tables(1).ID).Cell(Row + WordRow - 1, Col + WordColm - 1).Range.Select()
                                                    WdApp.Selection.Collapse(1)
                                                    ' As above, length - 2 characters of existing text
                                                    ' are removed one keystroke at a time from the
                                                    ' cell's start.
                                                    Do While length > 2
                                                        WdApp.Selection.MoveRight(Word.WdUnits.wdCharacter, 1)
                                                        WdApp.Selection.TypeBackspace()
                                                        length = length - 1
                                                    Loop

                                                    WdApp.ActiveDocument.Tables(WordTableIndex).Tables(WdApp.Selection.Tables(1).ID).Cell(Row + WordRow - 1, Col + WordColm - 1).Range.Select()
                                                    WdApp.Selection.Collapse(1)

                                                    WdApp.Selection.TypeText(Chr(60) & text & Chr(62) & CellContent & ResourceStrings.GetResourceString(-1402914599)) 'Chr(60) is "<" (means the left point), Chr(62) is ">" (means the right point)
                                                    Exit For
                                                Else
                                                    ' This is the non-highlighted path: one assignment
                                                    ' replaces the nested cell's content.
                                                    WdApp.ActiveDocument.Tables(WordTableIndex).Tables(WdApp.Selection.Tables(1).ID).Cell(Row + WordRow - 1, Col + WordColm - 1).Range.Text = Chr(60) & text & Chr(62) & CellContent & ResourceStrings.GetResourceString(-1402914599)
                                                    Exit For
                                                End If
                                            Else
                                                Exit For
                                            End If

                                        End If
                                        text = String.Empty
                                    Next h
                                End If
                            End If

                            ' Counts how many following cells repeat this formula; with three
                            ' equal formulas in a row i reaches 2, and the column test above
                            ' shortens the remaining range by that much.
                            Do While Col + i < NumberOfColumns AndAlso CallByName(CallByName(CallByName(ExcelWkBk.Application.ActiveSheet, ResourceStrings.GetResourceString(-1402914185), CallType.Get), ResourceStrings.GetResourceString(-1402914203), CallType.Get).Cells(Row, Col + i), ResourceStrings.GetResourceString(-1402914535), CallType.Get).formula = CallByName(CallByName(CallByName(ExcelWkBk.Application.ActiveSheet, ResourceStrings.GetResourceString(-1402914185), CallType.Get), ResourceStrings.GetResourceString(-1402914203), CallType.Get).Cells(Row, Col + 1 + i), ResourceStrings.GetResourceString(-1402914535), CallType.Get).formula
                                ' Each step compares the next pair of neighbouring formulas. The
                                ' condition Col + i < NumberOfColumns keeps the right-hand cell
                                ' within the selected width.
                                i = i + 1
                            Loop

                        Next Col
                        ' The run counter carries across the columns of a row and is cleared only
                        ' here.
                        i = 0

                    Next Row
                End If
            End If
            ' Screen updating is restored here, so a run that got past the CountA check always
            ' leaves both applications redrawing again. Failed calls along the way are skipped
            ' rather than ending the method.
            WdApp.Application.ScreenUpdating = True
            ExcelWkBk.Application.ScreenUpdating = True

        End If
    End Sub

End Class
End Namespace
