' Copies the current selection of a running Excel workbook into the Word table that holds the
' cursor, one Excel cell per Word cell, starting at the cursor's cell. After a licence or trial
' check it attaches to Excel, finds the table's index in the document, then runs one of two nearly
' identical loops: one fills a top-level table, the other fills the nested table holding the
' cursor. Three ribbon checkboxes and the d2 setting decide which cells are skipped and how a cell
' is rewritten. Excel values are read through property names looked up in ResourceStrings and
' resolved at run time with CallByName.
Imports Microsoft.Office.Tools.Ribbon
Imports Excel = Microsoft.Office.Interop.Excel
Imports WordApp = Microsoft.Office.Interop.Word.Application
Imports Word = Microsoft.Office.Interop.Word

Namespace WordAddIn1
Partial Public Class Ribbon1
    Inherits RibbonBase

#Region "Macro11"

    ''' <summary>
    ''' Runs on the ribbon button click. A registered copy goes straight on, an unregistered one
    ''' goes on only while the trial is active, and otherwise the registration prompt is shown and
    ''' nothing is synced.
    ''' </summary>
    Private Sub SyncExcelDataToWordTable(sender As Object, e As RibbonControlEventArgs) Handles ButtonOne.Click
        ' The empty Then branch lets registered users fall through to the sync without checking
        ' the trial.
        If LicenseGuard.IsRegistered() Then
        ElseIf Not LicenseGuard.IsTrialActive() Then
            LicenseGuard.ShowRegistration()
            Exit Sub
        End If
        ' From here on a failing statement is skipped and the next one runs. If no Excel instance
        ' is running, GetObject fails, wbExcel stays Nothing and the check below ends the command.
        On Error Resume Next

        Dim appWord As WordApp = Globals.ThisAddIn.Application
        Dim wbExcel As Excel.Workbook
        ' With no path, GetObject attaches to an Excel instance that is already running; it does
        ' not start one.
        Dim appExcel As Excel.Application = GetObject(, "Excel.Application")
        wbExcel = appExcel.ActiveWorkbook
        If wbExcel Is Nothing Then
            MsgBox("Vous devez ouvrir au préalable un fichier Excel pour utilisé laa fonction - Ribbon10_Click")
            Exit Sub
        End If
        ' nb_tb stays 0 unless the cursor sits inside a table, and a zero skips the whole sync
        ' below.
        Dim nb_tb As Integer
        ' decal counts how many extra Excel columns the current row has skipped. It is reset to 0
        ' after every row.
        Dim decal As Integer

        ' Screen updating is off in both applications while cells are written. Errors only resume,
        ' so control still reaches the lines that turn it back on at the end.
        appWord.Application.ScreenUpdating = False
        wbExcel.Application.ScreenUpdating = False
        Dim clTest As Word.Selection = appWord.Selection
        ' The selection must be a bare insertion point inside a table. A selection with any extent
        ' leaves nb_tb at 0. Both sides of And are evaluated.
        If clTest.Information(Word.WdInformation.wdWithInTable) And
              clTest.Type = Word.WdSelectionType.wdSelectionIP Then
            Dim clDoc As Word.Document = appWord.ActiveDocument
            Dim clRangeTab As Word.Range

            ' The range runs from the document start to the end of the table holding the cursor.
            ' The count of tables in it is then used as that table's index in
            ' ActiveDocument.Tables. For example, with the cursor in the third table, nb_tb is 3.
            clRangeTab = clDoc.Range(0, clTest.Tables(1).Range.End)

            nb_tb = clRangeTab.Tables.Count

        End If
        clTest = Nothing
        If nb_tb > 0 Then
            ' A table without nested tables, or a cursor in the outer table itself, is filled
            ' directly; otherwise the nested table holding the cursor is filled.
            If appWord.ActiveDocument.Tables(nb_tb).Tables.Count = 0 OrElse appWord.Selection.Tables(1).NestingLevel = 1 Then
                Dim lgg As Integer
                ' The cursor's row and column are the anchor. Excel cell (cpt, var_addlg) goes to
                ' Word cell (lgg + cpt - 1, lg + var_addlg - 1). With the cursor at row 2, column
                ' 3, Excel (1,1) lands in (2,3) and Excel (2,2) in (3,4).
                lgg = appWord.Selection.Range.Information(Word.WdInformation.wdEndOfRangeRowNumber)
                Dim lg As Integer
                lg = appWord.Selection.Range.Information(Word.WdInformation.wdEndOfRangeColumnNumber)

                Dim cpt As Integer

                Dim i As Integer
                Dim k As Integer

                ' The row count k and column count i of the Excel selection set the size of the
                ' block written into Word.
                k = wbExcel.Application.Selection.Rows.Count

                i = wbExcel.Application.Selection.Columns.Count
                Dim var_addlg As Integer
                For cpt = 1 To k

                    For var_addlg = 1 To i
                        ' decal is never raised in this branch, so the test always passes and the
                        ' Excel column read is var_addlg itself.
                        If var_addlg <= (i - decal) Then
                            ' Compares a property chain of Excel cell (cpt, var_addlg) with the
                            ' same chain on the cell one row above. The cell is only considered
                            ' for writing when the two differ. This chain starts from a different
                            ' first property name than the value reads below.
                            If CallByName(CallByName(CallByName(CallByName(CallByName(wbExcel.Application.ActiveSheet, ResourceStrings.GetResourceString(-1402913276), CallType.Get), ResourceStrings.GetResourceString(-1402914203), CallType.Get), ResourceStrings.GetResourceString(-1402914283), CallType.Get, cpt, var_addlg), ResourceStrings.GetResourceString(-1402914535), CallType.Get), ResourceStrings.GetResourceString(-1402920793), CallType.Get) <>
                                CallByName(CallByName(CallByName(CallByName(CallByName(wbExcel.Application.ActiveSheet, ResourceStrings.GetResourceString(-1402913276), CallType.Get), ResourceStrings.GetResourceString(-1402914203), CallType.Get), ResourceStrings.GetResourceString(-1402914283), CallType.Get, cpt - 1, var_addlg), ResourceStrings.GetResourceString(-1402914535), CallType.Get), ResourceStrings.GetResourceString(-1402920793), CallType.Get) Then
                                ' A Word cell's text ends with Chr(13) and Chr(7), which are
                                ' stripped and trimmed before comparing with the trimmed Excel
                                ' value. With CheckBox2 ticked, equal cells jump to lbl and are
                                ' left untouched.
                                If Trim(Replace(Replace(appWord.ActiveDocument.Tables(nb_tb).Cell(lgg + cpt - 1, lg + var_addlg - 1).Range.Text, Chr(13), String.Empty), Chr(7), String.Empty)) = Trim(CallByName(CallByName(CallByName(CallByName(wbExcel.Application.ActiveSheet, ResourceStrings.GetResourceString(-1402914185), CallType.Get), ResourceStrings.GetResourceString(-1402914203), CallType.Get), ResourceStrings.GetResourceString(-1402914283), CallType.Get, cpt, var_addlg + decal), ResourceStrings.GetResourceString(-1402913230), CallType.Get)) And CheckBox2.Checked = True Then GoTo lbl
                                ' With CheckBox3 unticked every cell passes. With it ticked, only
                                ' cells whose looked-up property is not Nothing are written. Or
                                ' evaluates both sides.
                                If CallByName(CallByName(CallByName(CallByName(wbExcel.Application.ActiveSheet, ResourceStrings.GetResourceString(-1402914185), CallType.Get), ResourceStrings.GetResourceString(-1402914203), CallType.Get), ResourceStrings.GetResourceString(-1402914283), CallType.Get, cpt, var_addlg + decal), ResourceStrings.GetResourceString(-1402914372), CallType.Get) IsNot Nothing Or CheckBox3.Checked = False Then

                                    ' d2 is compared with the Word cell's HighlightColorIndex.
                                    ' When CheckBox1 is ticked and the cell's highlight matches,
                                    ' the content is deleted and retyped through the Selection.
                                    ' Otherwise the Else branch assigns Range.Text.
                                    If My.Settings.d2 <> String.Empty AndAlso CheckBox1.Checked = True AndAlso appWord.ActiveDocument.Tables(nb_tb).Cell(lgg + cpt - 1, lg + var_addlg - 1).Range.HighlightColorIndex = My.Settings.d2 Then
                                        Dim llt As Integer
                                        ' The length includes the two end-of-cell characters, so
                                        ' the loop deletes llt - 2 characters. For a cell holding
                                        ' "abc", Text has length 5 and three backspaces empty it.
                                        llt = Len(appWord.ActiveDocument.Tables(nb_tb).Cell(lgg + cpt - 1, lg + var_addlg - 1).Range.Text)
                                        appWord.ActiveDocument.Tables(nb_tb).Cell(lgg + cpt - 1, lg + var_addlg - 1).Range.Select()
                                        ' Collapse(1) puts the cursor at the start of the cell.
                                        ' Each MoveRight then backspace pair removes the first
                                        ' remaining character.
                                        appWord.Selection.Collapse(1)
                                        While llt > 2
                                            appWord.Selection.MoveRight(Word.WdUnits.wdCharacter, 1)
                                            appWord.Selection.TypeBackspace()
                                            llt = llt - 1
                                        End While
                                        ' The cell is selected again and collapsed to its start,
                                        ' so the trimmed Excel value is typed into the now empty
                                        ' cell.
                                        appWord.ActiveDocument.Tables(nb_tb).Cell(lgg + cpt - 1, lg + var_addlg - 1).Range.Select()
                                        appWord.Selection.Collapse(1)
                                        appWord.Selection.TypeText(Trim(CallByName(CallByName(CallByName(CallByName(wbExcel.Application.ActiveSheet, ResourceStrings.GetResourceString(-1402914185), CallType.Get), ResourceStrings.GetResourceString(-1402914203), CallType.Get), ResourceStrings.GetResourceString(-1402914283), CallType.Get, cpt, var_addlg + decal), ResourceStrings.GetResourceString(-1402913230), CallType.Get)))
                                    Else
                                        ' Assigning Range.Text replaces the cell's whole content
                                        ' with the trimmed Excel value.
                                        appWord.ActiveDocument.Tables(nb_tb).Cell(lgg + cpt - 1, lg + var_addlg - 1).Range.Text = Trim(CallByName(CallByName(CallByName(CallByName(wbExcel.Application.ActiveSheet, ResourceStrings.GetResourceString(-1402914185), CallType.Get), ResourceStrings.GetResourceString(-1402914203), CallType.Get), ResourceStrings.GetResourceString(-1402914283), CallType.Get, cpt, var_addlg + decal), ResourceStrings.GetResourceString(-1402913230), CallType.Get))
                                    End If
                                End If
                            End If
                        End If
' Target of the CheckBox2 skip. It only advances to the next column.
lbl:
                    Next var_addlg

                    ' Each Excel row starts again with no column offset.
                    decal = 0
                Next cpt
            Else
                Dim lg As Integer
                Dim lgg As Integer
                Dim i As Integer

                ' Each nested table of the outer table gets its index as its ID.
                ' Selection.Tables(1).ID then converts back to the index of the table holding the
                ' cursor; for a cursor in the second nested table, ID 2 selects Tables(2).
                For i = 1 To appWord.ActiveDocument.Tables(nb_tb).Tables.Count
                    appWord.ActiveDocument.Tables(nb_tb).Tables.Item(i).ID = i
                Next
                ' Row and column are now positions inside the nested table, and the mapping to
                ' Excel cells is the same as in the other branch.
                lgg = appWord.Selection.Range.Information(Word.WdInformation.wdEndOfRangeRowNumber)
                lg = appWord.Selection.Range.Information(Word.WdInformation.wdEndOfRangeColumnNumber)

                Dim cpt As Integer

                Dim j As Integer
                Dim k As Integer

                k = wbExcel.Application.Selection.Rows.Count

                j = wbExcel.Application.Selection.Columns.Count

                Dim var_addlg As Integer
                For cpt = 1 To k

                    For var_addlg = 1 To j
                        ' Once decal is above 0, the last decal Word columns of the row are
                        ' skipped, because var_addlg + decal would pass the selection's width j.
                        If var_addlg <= (j - decal) Then
                            ' Same row-above comparison as the other branch, but on Excel column
                            ' var_addlg + decal.
                            If CallByName(CallByName(CallByName(CallByName(CallByName(wbExcel.Application.ActiveSheet, ResourceStrings.GetResourceString(-1402914185), CallType.Get), ResourceStrings.GetResourceString(-1402914203), CallType.Get), ResourceStrings.GetResourceString(-1402914283), CallType.Get, cpt, var_addlg + decal), ResourceStrings.GetResourceString(-1402914535), CallType.Get), ResourceStrings.GetResourceString(-1402920793), CallType.Get) <>
                                CallByName(CallByName(CallByName(CallByName(CallByName(wbExcel.Application.ActiveSheet, ResourceStrings.GetResourceString(-1402914185), CallType.Get), ResourceStrings.GetResourceString(-1402914203), CallType.Get), ResourceStrings.GetResourceString(-1402914283), CallType.Get, cpt - 1, var_addlg + decal), ResourceStrings.GetResourceString(-1402914535), CallType.Get), ResourceStrings.GetResourceString(-1402920793), CallType.Get) Then
                                ' The Excel value here is read through a different final property
                                ' name than in the outer-table branch. Equal cells jump to lbl2,
                                ' so the column-skip loop below still runs for them.
                                If Trim(Replace(Replace(appWord.ActiveDocument.Tables(nb_tb).Tables(CInt(appWord.Selection.Tables(1).ID)).Cell(lgg + cpt - 1, lg + var_addlg - 1).Range.Text, Chr(13), String.Empty), Chr(7), String.Empty)) = Trim(CallByName(CallByName(CallByName(CallByName(wbExcel.Application.ActiveSheet, ResourceStrings.GetResourceString(-1402914185), CallType.Get), ResourceStrings.GetResourceString(-1402914203), CallType.Get), ResourceStrings.GetResourceString(-1402914283), CallType.Get, cpt, var_addlg + decal), ResourceStrings.GetResourceString(-1402914627), CallType.Get)) And CheckBox2.Checked = True Then GoTo lbl2
                                If CallByName(CallByName(CallByName(CallByName(wbExcel.Application.ActiveSheet, ResourceStrings.GetResourceString(-1402914185), CallType.Get), ResourceStrings.GetResourceString(-1402914203), CallType.Get), ResourceStrings.GetResourceString(-1402914283), CallType.Get, cpt, var_addlg + decal), ResourceStrings.GetResourceString(-1402914372), CallType.Get) IsNot Nothing Or CheckBox3.Checked = False Then

                                    If My.Settings.d2 <> String.Empty AndAlso CheckBox1.Checked = True AndAlso appWord.ActiveDocument.Tables(nb_tb).Tables(CInt(appWord.Selection.Tables(1).ID)).Cell(lgg + cpt - 1, lg + var_addlg - 1).Range.HighlightColorIndex = My.Settings.d2 Then
                                        Dim llt As Integer
                                        llt = Len(appWord.ActiveDocument.Tables(nb_tb).Tables(CInt(appWord.Selection.Tables(1).ID)).Cell(lgg + cpt - 1, lg + var_addlg - 1).Range.Text)
                                        appWord.ActiveDocument.Tables(nb_tb).Tables(CInt(appWord.Selection.Tables(1).ID)).Cell(lgg + cpt - 1, lg + var_addlg - 1).Range.Select()
                                        appWord.Selection.Collapse(1)
                                        While llt > 2
                                            appWord.Selection.MoveRight(Word.WdUnits.wdCharacter, 1)
                                            appWord.Selection.TypeBackspace()
                                            llt = llt - 1
                                        End While
                                        appWord.ActiveDocument.Tables(nb_tb).Tables(CInt(appWord.Selection.Tables(1).ID)).Cell(lgg + cpt - 1, lg + var_addlg - 1).Range.Select()
                                        appWord.Selection.Collapse(1)
                                        appWord.Selection.TypeText(Trim(CallByName(CallByName(CallByName(CallByName(wbExcel.Application.ActiveSheet, ResourceStrings.GetResourceString(-1402914185), CallType.Get), ResourceStrings.GetResourceString(-1402914203), CallType.Get), ResourceStrings.GetResourceString(-1402914283), CallType.Get, cpt, var_addlg + decal), ResourceStrings.GetResourceString(-1402914627), CallType.Get)))
                                    Else
                                        appWord.ActiveDocument.Tables(nb_tb).Tables(CInt(appWord.Selection.Tables(1).ID)).Cell(lgg + cpt - 1, lg + var_addlg - 1).Range.Text = Trim(CallByName(CallByName(CallByName(CallByName(wbExcel.Application.ActiveSheet, ResourceStrings.GetResourceString(-1402914185), CallType.Get), ResourceStrings.GetResourceString(-1402914203), CallType.Get), ResourceStrings.GetResourceString(-1402914283), CallType.Get, cpt, var_addlg + decal), ResourceStrings.GetResourceString(-1402914627), CallType.Get))
                                    End If
                                End If
                            End If

                        End If
lbl2:
                        ' While the current Excel column and the next one have equal values in the
                        ' compared chain, decal grows and later Word columns take values from
                        ' further right. For j = 4 with columns 2 and 3 equal, after column 2
                        ' decal becomes 1, Word column 3 gets Excel column 4, and Word column 4 is
                        ' skipped.
                        Do While var_addlg + decal < j AndAlso CallByName(CallByName(CallByName(CallByName(CallByName(wbExcel.Application.ActiveSheet, ResourceStrings.GetResourceString(-1402914185), CallType.Get), ResourceStrings.GetResourceString(-1402914203), CallType.Get), ResourceStrings.GetResourceString(-1402914283), CallType.Get, cpt, var_addlg + decal), ResourceStrings.GetResourceString(-1402914535), CallType.Get), ResourceStrings.GetResourceString(-1402920793), CallType.Get) =
                            CallByName(CallByName(CallByName(CallByName(CallByName(wbExcel.Application.ActiveSheet, ResourceStrings.GetResourceString(-1402914185), CallType.Get), ResourceStrings.GetResourceString(-1402914203), CallType.Get), ResourceStrings.GetResourceString(-1402914283), CallType.Get, cpt, var_addlg + 1 + decal), ResourceStrings.GetResourceString(-1402914535), CallType.Get), ResourceStrings.GetResourceString(-1402920793), CallType.Get)
                            decal = decal + 1
                        Loop
                    Next var_addlg

                    ' The offset built by the skip loop applies to one row only.
                    decal = 0
                Next cpt

            End If
        End If
        ' Screen updating is restored in both applications after either branch, or at once when
        ' nb_tb is 0.
        appWord.Application.ScreenUpdating = True
        wbExcel.Application.ScreenUpdating = True
    End Sub

#End Region

End Class
End Namespace
