' Copies codes from the selected range of the running Excel workbook into the Word table that
' holds the cursor. It first passes a license or trial check and attaches to Excel. It then finds
' the cursor's table and walks the Excel selection row by row and column by column. Each Excel
' cell whose value differs from the cell above is matched by Like pattern against
' OfficeObjects.IndexTable, and the first match writes a code and the hyphen-free cell value into
' the Word cell at the same offset from the cursor. One branch fills the outer table and another
' fills a table nested inside it.
Imports Microsoft.Office.Core
Imports Microsoft.Office.Tools.Ribbon
Imports excel = Microsoft.Office.Interop.Excel
Imports word = Microsoft.Office.Interop.Word
Imports System.Web
Namespace WordAddIn1
Partial Public Class Ribbon1
    Inherits RibbonBase

#Region "Check Code"
    Private Sub NumberTableCells(sender As Object, e As RibbonControlEventArgs) Handles ButtonTwo.Click

        Dim app As word.Application
        Dim wdk As excel.Workbook
        Dim RowCount As Integer
        Dim odst As Integer
        Dim RowM As Integer
        Dim Col As Integer
        Dim i As Integer
        Dim j As Integer
        Dim ACode As String
        Dim AdjCode1 As String
        Dim CellCode As String
        Dim CellInt As Integer
        Dim AdjCount As Integer
        Dim ColCount As Integer
        Dim m As Object
        Dim k As Object

        ' Registered users pass straight through; unregistered users continue only while the trial
        ' is active, otherwise the registration prompt is shown and the handler returns.
        If LicenseGuard.IsRegistered() Then
        ElseIf Not LicenseGuard.IsTrialActive() Then
            LicenseGuard.ShowRegistration()
            Exit Sub
        End If

        ' From here on every runtime error is skipped and execution continues with the next
        ' statement, so a failed lookup leaves its variable at its previous value instead of
        ' stopping the handler.
        On Error Resume Next
        app = Globals.ThisAddIn.Application
        ' GetObject with no path attaches to an Excel instance that is already running; if none is
        ' running the error is skipped and wdk stays Nothing, which the next check catches.
        wdk = CType(GetObject(, "Excel.Application"), excel.Application).ActiveWorkbook '開啟
        If wdk Is Nothing Then
            MsgBox("Code Sheet is missing.")
            Exit Sub
        End If

        ' A CountA result of exactly 1 non-empty cell on the index sheet is treated the same as a
        ' missing code sheet.
        If wdk.Application.WorksheetFunction.CountA(OfficeObjects.IndexSheet) = 1 Then
            MsgBox("Code Sheet is missing.")
            Exit Sub
        End If


        ' Screen updating stays off in both applications while cells are rewritten, and the last
        ' two lines of the handler turn it back on.
        app.Application.ScreenUpdating = False
        wdk.Application.ScreenUpdating = False
        With app.Selection '文章內有表格進入(.Tables(1).Range.End),end會是最後一欄一列
            ' Only a collapsed insertion point inside a table counts; a range selection or a
            ' cursor outside any table leaves odst at 0.
            If .Information(word.WdInformation.wdWithInTable) And .Type = word.WdSelectionType.wdSelectionIP Then
                Dim oRange As word.Range
                Dim oDoc2 As word.Document
                oDoc2 = app.ActiveDocument
                ' Counting the tables from the document start to the end of the cursor's table
                ' gives that table's position, so odst indexes ActiveDocument.Tables; for example,
                ' a cursor in the third table gives odst = 3.
                oRange = oDoc2.Range(0, .Tables(1).Range.End)
                odst = oRange.Tables.Count
            End If
        End With
        ' When odst is still 0, nothing is written and only the screen-updating flags are
        ' restored.
        If odst > 0 Then
            ' A cursor in the outer table itself, beside nested tables, fills the outer table.
            If app.ActiveDocument.Tables(odst).Tables.Count = 0 OrElse app.Selection.Tables(1).NestingLevel = 1 Then
                ' The cursor's row and column are the anchor, so Excel cell (i, j) goes to Word
                ' cell (RowM + i - 1, Col + j - 1); with the cursor in row 2, column 3, Excel
                ' (1,1) lands in Word (2,3) and Excel (2,2) in Word (3,4).
                RowM = (app.Selection.Range.Information(word.WdInformation.wdEndOfRangeRowNumber))
                Col = (app.Selection.Range.Information(word.WdInformation.wdEndOfRangeColumnNumber))
                ' The row and column counts of the Excel selection bound both loops.
                RowCount = wdk.Application.Selection.Rows.Count
                ColCount = wdk.Application.Selection.Columns.Count
                For i = 1 To RowCount
                    For j = 1 To ColCount
                        If j <= (ColCount - AdjCount) Then
                            ' A cell is written only when its value differs from the cell directly
                            ' above it, so a value repeated down a column is filled once.
                            If CallByName(CallByName(CallByName(wdk.Application.ActiveSheet, ResourceStrings.GetResourceString(-1402914185), CallType.Get), ResourceStrings.GetResourceString(-1402914203), CallType.Get).Cells(i, j), ResourceStrings.GetResourceString(-1402914535), CallType.Get).Value <> CallByName(CallByName(CallByName(wdk.Application.ActiveSheet, ResourceStrings.GetResourceString(-1402914185), CallType.Get), ResourceStrings.GetResourceString(-1402914203), CallType.Get).Cells(i - 1, j), ResourceStrings.GetResourceString(-1402914535), CallType.Get).Value Then

                                ' The text tested against the index patterns comes from a property
                                ' chain on the cell that is looked up by name at run time.
                                CellCode = CStr(CallByName(CallByName(CallByName(CallByName(wdk.Application.ActiveSheet, ResourceStrings.GetResourceString(-1402914185), CallType.Get), ResourceStrings.GetResourceString(-1402914203), CallType.Get).Cells(i, j + AdjCount), ResourceStrings.GetResourceString(-1402914551), CallType.Get), ResourceStrings.GetResourceString(-1402916962), CallType.Get))
                                ' IndexTable(2, m) holds a Like pattern and IndexTable(1, m) holds
                                ' the code that is written when the pattern matches.
                                For m = 1 To CallByName(OfficeObjects.IndexSheet, ResourceStrings.GetResourceString(-1402913239), CallType.Get).Count
                                    If CellCode Like OfficeObjects.IndexTable(2, m) Then
                                        ACode = CStr(OfficeObjects.IndexTable(1, m))
                                        ' The cell value follows the code in the output with every
                                        ' hyphen removed, so "12-34" becomes "1234".
                                        AdjCode1 = Replace(CStr(CallByName(CallByName(wdk.Application.ActiveSheet, ResourceStrings.GetResourceString(-1402914185), CallType.Get), ResourceStrings.GetResourceString(-1402914203), CallType.Get).Cells(i, j + AdjCount).Value), "-", String.Empty)
                                        ' Writing happens when the named property of the cell is
                                        ' set or when CheckBox3 is cleared; otherwise the scan
                                        ' stops at the first match and writes nothing.
                                        If Not CallByName(CallByName(CallByName(wdk.Application.ActiveSheet, ResourceStrings.GetResourceString(-1402914185), CallType.Get), ResourceStrings.GetResourceString(-1402914203), CallType.Get).Cells(i, j + AdjCount), ResourceStrings.GetResourceString(-1402914372), CallType.Get) Is Nothing Or CheckBox3.Checked = False Then
                                            ' When CheckBox1 is checked and the target cell's
                                            ' highlight equals setting d2, the old characters are
                                            ' deleted one by one and the new text is typed,
                                            ' instead of Range.Text being assigned.
                                            If My.Settings.d2 <> "" AndAlso CheckBox1.Checked = True AndAlso app.ActiveDocument.Tables(odst).Cell(RowM + i - 1, Col + j - 1).Range.HighlightColorIndex = My.Settings.d2 Then


                                                ' A Word cell's Range.Text ends with a two-character
                                                ' end-of-cell marker, so the loop deletes Len - 2
                                                ' characters and keeps the marker; "AB" plus the
                                                ' marker has length 4 and takes two deletions.
                                                CellInt = Len(app.ActiveDocument.Tables(odst).Cell(RowM + i - 1, Col + j - 1).Range.Text)
                                                app.ActiveDocument.Tables(odst).Cell(RowM + i - 1, Col + j - 1).Range.Select()
                                                app.Selection.Collapse(1)
                                                Do While CellInt > 2
                                                    ' Each pass steps right over one character and then
                                                    ' backspaces it, which removes the cell content from
                                                    ' the start.
                                                    app.Selection.MoveRight(word.WdUnits.wdCharacter, 1)
                                                    app.Selection.TypeBackspace()
                                                    CellInt = CellInt - 1
                                                Loop
                                                app.ActiveDocument.Tables(odst).Cell(RowM + i - 1, Col + j - 1).Range.Select()
                                                app.Selection.Collapse(1)
                                                ' The layout is a tab, the code between underscores,
                                                ' a tab, the hyphen-free value, and two tabs; code
                                                ' A1 with value "12-3" gives tab "_A1_" tab "123"
                                                ' tab tab.
                                                app.Selection.TypeText(vbTab + "_" + ACode + "_" + vbTab + AdjCode1 + vbTab + vbTab)
                                                ' The scan stops at the first matching pattern, so
                                                ' earlier index entries take precedence over later
                                                ' ones.
                                                Exit For
                                            Else


                                                app.ActiveDocument.Tables(odst).Cell(RowM + i - 1, Col + j - 1).Range.Text = vbTab + "_" + ACode + "_" + vbTab + AdjCode1 + vbTab + vbTab
                                                Exit For
                                            End If
                                        Else
                                            Exit For
                                        End If
                                    End If
                                    ' ACode is cleared after each entry that does not match.
                                    ACode = String.Empty
                                Next
                            End If
                        End If
                    Next
                    ' AdjCount restarts at 0 for each Excel row.
                    AdjCount = 0
                Next
            Else
                Dim jjj As Integer

                ' Each nested table's ID is set to its index, so Selection.Tables(1).ID can later
                ' index the outer table's Tables collection and reach the table that holds the
                ' cursor.
                For jjj = 1 To (app.ActiveDocument.Tables(odst).Tables.Count)
                    app.ActiveDocument.Tables(odst).Tables(jjj).ID = jjj
                Next
                ' The anchor row and column here are taken within the nested table that holds the
                ' cursor.
                RowM = (app.Selection.Range.Information(word.WdInformation.wdEndOfRangeRowNumber))
                Col = (app.Selection.Range.Information(word.WdInformation.wdEndOfRangeColumnNumber))
                RowCount = wdk.Application.Selection.Rows.Count
                ColCount = wdk.Application.Selection.Columns.Count
                For i = 1 To RowCount

                    For j = 1 To ColCount
                        If j <= (ColCount - AdjCount) Then
                            ' This is the same change-from-above test, read AdjCount columns
                            ' further right.
                            If CallByName(CallByName(CallByName(wdk.Application.ActiveSheet, ResourceStrings.GetResourceString(-1402914185), CallType.Get), ResourceStrings.GetResourceString(-1402914203), CallType.Get).Cells(i, j + AdjCount), ResourceStrings.GetResourceString(-1402914535), CallType.Get).Value <> CallByName(CallByName(CallByName(wdk.Application.ActiveSheet, ResourceStrings.GetResourceString(-1402914185), CallType.Get), ResourceStrings.GetResourceString(-1402914203), CallType.Get).Cells(i - 1, j + AdjCount), ResourceStrings.GetResourceString(-1402914535), CallType.Get).Value Then

                                CellCode = CStr(CallByName(CallByName(CallByName(CallByName(wdk.Application.ActiveSheet, ResourceStrings.GetResourceString(-1402914185), CallType.Get), ResourceStrings.GetResourceString(-1402914203), CallType.Get).Cells(i, j + AdjCount), ResourceStrings.GetResourceString(-1402914551), CallType.Get), ResourceStrings.GetResourceString(-1402916962), CallType.Get))
                                For k = 1 To CallByName(OfficeObjects.IndexSheet, ResourceStrings.GetResourceString(-1402913316), CallType.Get).Count

                                    If CellCode Like OfficeObjects.IndexTable(2, k) Then
                                        ACode = CStr(OfficeObjects.IndexTable(1, k))
                                        AdjCode1 = Replace(CStr(CallByName(CallByName(wdk.Application.ActiveSheet, ResourceStrings.GetResourceString(-1402914185), CallType.Get), ResourceStrings.GetResourceString(-1402914203), CallType.Get).Cells(i, j + AdjCount).Value), "-", String.Empty)

                                        If Not CallByName(CallByName(CallByName(wdk.Application.ActiveSheet, ResourceStrings.GetResourceString(-1402914185), CallType.Get), ResourceStrings.GetResourceString(-1402914203), CallType.Get).Cells(i, j + AdjCount), ResourceStrings.GetResourceString(-1402914372), CallType.Get) Is Nothing Or CheckBox3.Checked = False Then

                                            ' The target cell is looked up in the nested table
                                            ' whose ID the cursor's table carries.
                                            If My.Settings.d2 <> "" AndAlso CheckBox1.Checked = True AndAlso app.ActiveDocument.Tables(odst).Tables((app.Selection.Tables.Item(1).ID)).Cell(RowM + i - 1, Col + j - 1).Range.HighlightColorIndex = My.Settings.d2 Then
                                                CellInt = Len(app.ActiveDocument.Tables(odst).Tables(app.Selection.Tables(1).ID).Cell(RowM + i - 1, Col + j - 1).Range.Text)
                                                app.ActiveDocument.Tables(odst).Tables(app.Selection.Tables(1).ID).Cell(RowM + i - 1, Col + j - 1).Range.Select()
                                                app.Selection.Collapse(1)
                                                Do While CellInt > 2
                                                    app.Selection.MoveRight(word.WdUnits.wdCharacter, 1)
                                                    app.Selection.TypeBackspace()
                                                    CellInt = CellInt - 1
                                                Loop
                                                app.ActiveDocument.Tables(odst).Tables(app.Selection.Tables(1).ID).Cell(RowM + i - 1, Col + j - 1).Range.Select()

                                                app.Selection.Collapse(1)
                                                app.Selection.TypeText(vbTab + "_" + ACode + "_" + vbTab + AdjCode1 + vbTab + vbTab)
                                                Exit For
                                            Else
                                                app.ActiveDocument.Tables(odst).Tables(app.Selection.Tables(1).ID).Cell(RowM + i - 1, Col + j - 1).Range.Text = vbTab + "_" + ACode + "_" + vbTab + AdjCode1 + vbTab + vbTab
                                                Exit For
                                            End If
                                        Else
                                            Exit For
                                        End If
                                    End If
                                    ACode = String.Empty
                                Next

                            End If
                        End If
                        ' AdjCount grows while the next Excel cell in the row holds an equal
                        ' value, so the read position skips that run while the Word column still
                        ' moves by one; with row values A, A, B, j=1 writes A and sets AdjCount to
                        ' 1, j=2 writes B from column 3, and j=3 fails j <= ColCount - AdjCount
                        ' and is skipped.
                        Do While j + AdjCount < ColCount AndAlso CallByName(CallByName(CallByName(wdk.Application.ActiveSheet, ResourceStrings.GetResourceString(-1402914185), CallType.Get), ResourceStrings.GetResourceString(-1402914203), CallType.Get).Cells(i, j + AdjCount), ResourceStrings.GetResourceString(-1402914535), CallType.Get).Value = CallByName(CallByName(CallByName(wdk.Application.ActiveSheet, ResourceStrings.GetResourceString(-1402914185), CallType.Get), ResourceStrings.GetResourceString(-1402914203), CallType.Get).Cells(i, j + 1 + AdjCount), ResourceStrings.GetResourceString(-1402914535), CallType.Get).Value
                            AdjCount = AdjCount + 1
                        Loop
                    Next
                    ' The skip count restarts for each Excel row, so runs never carry across rows.
                    AdjCount = 0

                Next

            End If

        End If

        ' No exit follows the point where screen updating was turned off, so both applications get
        ' it back on every path that reaches the table fill.
        app.Application.ScreenUpdating = True

        wdk.Application.ScreenUpdating = True
    End Sub


#End Region


End Class
End Namespace
