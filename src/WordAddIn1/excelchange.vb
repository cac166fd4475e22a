' Keeps Word bookmarks that refer to Excel cells in step with rows, columns or cell blocks
' inserted into or deleted from the running Excel workbook. RunButton_Click must run first: it
' reads the current Excel selection and stores the sheet name, the range address, its row and
' column counts and a criterion looked up in OfficeObjects.IndexTable in labels. ApplyButton_Click
' reads only those labels, not the live selection. It inserts ("Before") or deletes ("After") in
' Excel, following ActionComboBox, then renames each affected bookmark so its cell address follows
' the shift. A final pass rebuilds the name of every bookmark containing "EXCEL" and reports how
' many bookmarks were moved or removed.
Imports System.Reflection
Imports System.CodeDom.Compiler
Imports System.Runtime.InteropServices
Imports word = Microsoft.Office.Interop.Word
Imports microsoft.office.core
Imports excel = Microsoft.Office.Interop.Excel
Imports msword = Microsoft.Office.Tools.Word
Imports office = Microsoft.Office.Core
Imports System.Text.RegularExpressions

Namespace WordAddIn1
''' <summary>
''' The labels on this class carry the state between the two buttons, so a change to what
''' RunButton_Click writes must match what ApplyButton_Click parses.
''' </summary>
Public Class excelchange


    ''' <summary>
    ''' Captures the Excel selection into SheetLabel, RangeLabel, RowCountLabel, ColumnCountLabel
    ''' and CriteriaLabel; nothing in Excel or Word is changed here.
    ''' </summary>
    Private Sub RunButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RunButton.Click
        ' A registered copy skips the trial check.
        If Not LicenseGuard.IsRegistered() AndAlso Not LicenseGuard.IsTrialActive() Then
            ' Without a registration or an active trial the registration prompt is shown and the
            ' run ends before Excel is touched.
            LicenseGuard.ShowRegistration()
            Return
        End If
        Dim wrd As word.Application = Globals.ThisAddIn.Application
        ' GetObject with an empty path attaches to the Excel instance already running and raises
        ' an error when there is none, so Excel must be open.
        Dim excelapp As excel.Application = CType(GetObject(, "Excel.Application"), excel.Application)
        Dim Workbook As excel.Workbook = excelapp.ActiveWorkbook
        If Workbook Is Nothing Then
            MsgBox("There is no active Excel file ")
            Return
        End If
        ' The run stops only when exactly one cell of IndexSheet is non-blank; zero or
        ' several non-blank cells let it continue.
        Dim xpoints As Double = Workbook.Application.WorksheetFunction.CountA(OfficeObjects.IndexSheet)
        If xpoints = 1 Then
            MsgBox("Point X is missing")
            Return
        End If
        ' The Selection must be a cell range; its Parent is the worksheet, whose name becomes
        ' product.
        Dim c As excel.Range = CType(Workbook.Application.Selection, excel.Range)
        Dim product As String = CStr(c.Parent.name)
        Dim nowvalue As String
        Dim nowrange As String
        ' Row 2 of IndexTable is used as a Like pattern for the sheet name, and row 1 holds
        ' the value shown as the criterion. The loop is bounded by IndexSheet's column
        ' count, so the index table must be at least that wide.
        For lastrow As Object = 1 To OfficeObjects.IndexSheet.Columns.Count Step 1
            ' Like takes wildcards, so a pattern such as "Price*" matches a sheet named "Price 2";
            ' the first matching column wins because of Exit For.
            If product Like OfficeObjects.IndexTable(2, lastrow) Then
                nowvalue = CStr(OfficeObjects.IndexTable(1, lastrow))
                CriteriaLabel.Text = nowvalue
                Exit For
            Else
                ' Each miss overwrites the label, but a later match replaces it, so "Not found"
                ' remains only when no column matches; ApplyButton_Click then compares bookmarks
                ' against that text.
                CriteriaLabel.Text = "Not found"
            End If
        Next

        ' Stripping "$" turns "$C$1:$E$9" into "C1:E9". ApplyButton_Click splits this text on ":";
        ' a single cell such as "A1" is both its first and its last part.
        nowrange = Replace(c.Address(), "$", String.Empty)
        ' These labels are the only state ApplyButton_Click reads, so changing the Excel selection
        ' afterwards has no effect until Run is pressed again.
        SheetLabel.Text = c.Parent.name
        RangeLabel.Text = nowrange
        ' Application.Range resolves the address on the active sheet; for "C3:E9" the counts are 7
        ' rows and 3 columns.
        RowCountLabel.Text = Workbook.Application.Range(RangeLabel.Text).Rows.Count
        ColumnCountLabel.Text = Workbook.Application.Range(RangeLabel.Text).Columns.Count
    End Sub

    ''' <summary>
    ''' Inserts or deletes in Excel at the range stored by RunButton_Click, renames the matching
    ''' Word bookmarks to their shifted cells, normalises all EXCEL bookmark names and reports the
    ''' total.
    ''' </summary>
    Private Sub ApplyButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ApplyButton.Click
        Dim wrd As word.Application = Globals.ThisAddIn.Application
        Dim excelapp As excel.Application = CType(GetObject(, "Excel.Application"), excel.Application)
        Dim Workbook As excel.Workbook = excelapp.ActiveWorkbook
        Dim count As Integer = 0
        Dim ffirst As String
        Dim myval As String
        Dim newname As String
        Dim cleanname As String
        Dim textrowcolumn As String
        Dim myFirstChar As String
        Dim mylastchar As String
        Dim oBookmark As Object
        ' RangeLabel holds "00" until RunButton_Click has stored a real address, so this stops
        ' Apply before any selection was captured.
        If RangeLabel.Text = "00" Then
            MsgBox("Please check a selection in excel first.")
            Return
        End If
        If Workbook Is Nothing Then
            MsgBox("There is no active Excel file ")
            Return
        End If
        ' Row and column counts give the shift size; "A5:C7" gives rowsize 3 and columnsize 3.
        Dim rowsize As Int32 = Workbook.Application.Range(RangeLabel.Text).Rows.Count
        Dim columnsize As Int32 = Workbook.Application.Range(RangeLabel.Text).Columns.Count
        ' ffirst is the top-left cell and myval the bottom-right cell of the stored range.
        ffirst = Split(RangeLabel.Text, ":")(0)
        ' A single checked cell such as "C5" is its own last cell.
        myval = Split(RangeLabel.Text, ":").Last()
        ' The range must start with a cell of a one-letter column, such as "C3" in "C3:E9";
        ' "AA3" or a bare "C" is rejected.
        Dim regexItem As New Regex("^[A-Z][0-9]+$")
        If regexItem.IsMatch(ffirst) Then

        Else
            MsgBox("Please select column in excel.")
            Return
        End If

        ' count totals bookmarks shifted and bookmarks removed; the final pass does not add to it.
        count = 0
        ' "Before" inserts and "After" deletes; any other mode text skips to the final normalising
        ' pass.
        If ModeComboBox.Text = "Before" Then
            If ActionComboBox.Text = "Down" Then
                ' Rows(first row).Resize(rowsize) is the block of whole rows from the first
                ' selected row; with "A5:C7", rows 5 to 7 are inserted and old row 5 becomes row
                ' 8.
                Dim rngt As Object = Workbook.Sheets(SheetLabel.Text).Rows(Workbook.Application.Range(ffirst).Row)
                rngt.Resize(rowsize).Insert()
                ' Each loop runs over a copy of the bookmark list, because each rename deletes and
                ' re-adds a bookmark; the live list would skip or revisit some.
                For Each oBookmark In wrd.ActiveDocument.Bookmarks.Cast(Of Object)().ToList()
                    ' Bookmark names are split on "R": segment 1 is compared with the stored
                    ' criterion and segment 2 is read as a cell address.
                    If InStr(1, oBookmark.Name, "EXCEL") > 0 Then
                        textrowcolumn = Split(oBookmark.Name, "R")(0)
                        myFirstChar = Split(oBookmark.Name, "R")(1)
                        mylastchar = Split(oBookmark.Name, "R")(2)
                        ' Only bookmarks of the current criterion at or below the first row move;
                        ' Application.Range here only turns an address text into row and column
                        ' numbers.
                        If (myFirstChar = CriteriaLabel.Text And Workbook.Application.Range(mylastchar).Row() >= Workbook.Application.Range(ffirst).Row()) Then
                            ' With rowsize 3, B6 gives Offset(3, 0) "$B$9", stored as "B9"; a
                            ' bookmark on B4 is left alone.
                            mylastchar = Replace(Workbook.Application.Range(mylastchar).Offset(rowsize, 0).Address(), "$", String.Empty)
                            count = count + 1
                            ' Selecting before deleting keeps the bookmark's text in
                            ' wrd.Selection, so the re-added bookmark covers the same text under
                            ' the new name.
                            oBookmark.Select()
                            oBookmark.Delete()
                            ' The rebuilt name keeps only segments 1 and 2, so anything before the
                            ' first "R" is dropped.
                            newname = "R" + myFirstChar + "R" + mylastchar
                            ' An "R" is appended until the name is free, so a shifted name that
                            ' collides with a bookmark not yet shifted does not reuse that name.
                            ' The "R" falls outside segment 2, so the final pass drops it.
                            While (wrd.ActiveDocument.Bookmarks.Exists(newname))
                                newname = newname + "R"
                            End While
                            ' The sorting and ShowHidden settings apply to the Bookmarks
                            ' collection, not to the new bookmark, and are set again after each
                            ' add.
                            With wrd.ActiveDocument.Bookmarks
                                .Add(newname, wrd.Selection.Range)
                                .DefaultSorting = word.WdBookmarkSortBy.wdSortByLocation
                                .ShowHidden = False
                            End With

                        End If
                    End If
                Next
                'end of row down
            ElseIf ActionComboBox.Text = "Right" Then
                ' The column number comes from ffirst; the column count comes from the whole label
                ' range, so "C3:E9" inserts 3 columns before C.
                Dim rngt As Object = Workbook.Sheets(SheetLabel.Text).Columns(Workbook.Application.Range(ffirst).Column)
                rngt.Resize(, columnsize).Insert()
                For Each oBookmark In wrd.ActiveDocument.Bookmarks.Cast(Of Object)().ToList()
                    If InStr(1, oBookmark.Name, "EXCEL") > 0 Then
                        textrowcolumn = Split(oBookmark.Name, "R")(0)
                        myFirstChar = Split(oBookmark.Name, "R")(1)
                        mylastchar = Split(oBookmark.Name, "R")(2)
                        ' Bookmarks in columns from the first selected column onward shift right;
                        ' with "C3:E9" a bookmark on D4 becomes G4.
                        If (myFirstChar = CriteriaLabel.Text And Workbook.Application.Range(mylastchar).Column() >= Workbook.Application.Range(ffirst).Column()) Then
                            mylastchar = Replace(Workbook.Application.Range(mylastchar).Offset(0, columnsize).Address(), "$", String.Empty)
                            count = count + 1
                            oBookmark.Select()
                            oBookmark.Delete()
                            newname = "R" + myFirstChar + "R" + mylastchar
                            While (wrd.ActiveDocument.Bookmarks.Exists(newname))
                                newname = newname + "R"
                            End While
                            With wrd.ActiveDocument.Bookmarks
                                .Add(newname, wrd.Selection.Range)
                                .DefaultSorting = word.WdBookmarkSortBy.wdSortByLocation
                                .ShowHidden = False
                            End With
                        End If
                    End If
                Next
            ElseIf ActionComboBox.Text = "Range Down" Then
                ' Only the cells of the stored range move down, so columns outside it keep their
                ' rows.
                Workbook.Sheets(SheetLabel.Text).Range(RangeLabel.Text).Insert(excel.XlInsertShiftDirection.xlShiftDown)
                For Each oBookmark In wrd.ActiveDocument.Bookmarks.Cast(Of Object)().ToList()
                    If InStr(1, oBookmark.Name, "EXCEL") > 0 Then
                        textrowcolumn = Split(oBookmark.Name, "R")(0)
                        myFirstChar = Split(oBookmark.Name, "R")(1)
                        mylastchar = Split(oBookmark.Name, "R")(2)
                        ' A bookmark moves only when it is at or below the first row and its
                        ' column lies between the first and last selected columns; with "B4:C5",
                        ' C6 becomes C8 while D6 and B2 stay.
                        If (myFirstChar = CriteriaLabel.Text And Workbook.Application.Range(mylastchar).Row() >= Workbook.Application.Range(ffirst).Row() And
                            Workbook.Application.Range(mylastchar).Column() >= Workbook.Application.Range(ffirst).Column() And Workbook.Application.Range(mylastchar).Column() <= Workbook.Application.Range(myval).Column()) Then
                            mylastchar = Replace(Workbook.Application.Range(mylastchar).Offset(rowsize, 0).Address(), "$", String.Empty)
                            count = count + 1
                            oBookmark.Select()
                            oBookmark.Delete()
                            newname = "R" + myFirstChar + "R" + mylastchar
                            While (wrd.ActiveDocument.Bookmarks.Exists(newname))
                                newname = newname + "R"
                            End While
                            With wrd.ActiveDocument.Bookmarks
                                .Add(newname, wrd.Selection.Range)
                                .DefaultSorting = word.WdBookmarkSortBy.wdSortByLocation
                                .ShowHidden = False
                            End With
                        End If
                    End If
                Next
            ElseIf ActionComboBox.Text = "Range Right" Then
                ' Only the cells of the stored range move right, so rows outside it keep their
                ' columns.
                Workbook.Sheets(SheetLabel.Text).Range(RangeLabel.Text).Insert(excel.XlInsertShiftDirection.xlShiftToRight)
                For Each oBookmark In wrd.ActiveDocument.Bookmarks.Cast(Of Object)().ToList()
                    If InStr(1, oBookmark.Name, "EXCEL") > 0 Then
                        textrowcolumn = Split(oBookmark.Name, "R")(0)
                        myFirstChar = Split(oBookmark.Name, "R")(1)
                        mylastchar = Split(oBookmark.Name, "R")(2)
                        ' With "B4:C5", E5 lies in rows 4 to 5 and at or right of column B, so it
                        ' becomes G5; E6 stays.
                        If (myFirstChar = CriteriaLabel.Text And Workbook.Application.Range(mylastchar).Column() >= Workbook.Application.Range(ffirst).Column() And
                        Workbook.Application.Range(mylastchar).Row() >= Workbook.Application.Range(ffirst).Row() And Workbook.Application.Range(mylastchar).Row() <= Workbook.Application.Range(myval).Row()) Then
                            mylastchar = Replace(Workbook.Application.Range(mylastchar).Offset(0, columnsize).Address(), "$", String.Empty)
                            count = count + 1
                            oBookmark.Select()
                            oBookmark.Delete()
                            newname = "R" + myFirstChar + "R" + mylastchar
                            While (wrd.ActiveDocument.Bookmarks.Exists(newname))
                                newname = newname + "R"
                            End While
                            With wrd.ActiveDocument.Bookmarks
                                .Add(newname, wrd.Selection.Range)
                                .DefaultSorting = word.WdBookmarkSortBy.wdSortByLocation
                                .ShowHidden = False
                            End With
                        End If
                    End If
                Next
            End If
        ElseIf ModeComboBox.Text = "After" Then
            If ActionComboBox.Text = "Down" Then
                Dim rngt As Object = Workbook.Sheets(SheetLabel.Text).Rows(Workbook.Application.Range(ffirst).Row)
                ' Whole rows from the first selected row, rowsize of them, are deleted and the
                ' rows below move up.
                rngt.Resize(rowsize).Delete()
                For Each oBookmark In wrd.ActiveDocument.Bookmarks.Cast(Of Object)().ToList()
                    If InStr(1, oBookmark.Name, "EXCEL") > 0 Then
                        textrowcolumn = Split(oBookmark.Name, "R")(0)
                        myFirstChar = Split(oBookmark.Name, "R")(1)
                        mylastchar = Split(oBookmark.Name, "R")(2)
                        ' Bookmarks above the first selected row are untouched; the rest either
                        ' shift or are removed in the branch below.
                        If (myFirstChar = CriteriaLabel.Text And Workbook.Application.Range(mylastchar).Row() >= Workbook.Application.Range(ffirst).Row()) Then
                            ' Rows below the last selected row (myval) move up by rowsize. A
                            ' bookmark on a deleted row loses its bookmark, while its document text
                            ' stays. With first row 5 and rowsize 2, B9 becomes B7 and B5 and B6
                            ' are removed.
                            If (Workbook.Application.Range(mylastchar).Row() > Workbook.Application.Range(myval).Row()) Then
                                mylastchar = Replace(Workbook.Application.Range(mylastchar).Offset(-rowsize, 0).Address(), "$", String.Empty)
                                count = count + 1
                                oBookmark.Select()
                                oBookmark.Delete()
                                newname = "R" + myFirstChar + "R" + mylastchar
                                While (wrd.ActiveDocument.Bookmarks.Exists(newname))
                                    newname = newname + "R"
                                End While
                                With wrd.ActiveDocument.Bookmarks
                                    .Add(newname, wrd.Selection.Range)
                                    .DefaultSorting = word.WdBookmarkSortBy.wdSortByLocation
                                    .ShowHidden = False
                                End With
                            Else
                                ' A bookmark inside the deleted rows is removed without a new
                                ' name, yet still counted.
                                oBookmark.Delete()
                                count = count + 1
                            End If
                        End If
                    End If
                Next
                'end of row down
            ElseIf ActionComboBox.Text = "Right" Then
                Dim rngt As Object = Workbook.Sheets(SheetLabel.Text).Columns(Workbook.Application.Range(ffirst).Column)
                ' Whole columns from the first selected column, columnsize of them, are deleted
                ' and the columns to the right move left.
                rngt.Resize(, columnsize).Delete()
                For Each oBookmark In wrd.ActiveDocument.Bookmarks.Cast(Of Object)().ToList()
                    If InStr(1, oBookmark.Name, "EXCEL") > 0 Then
                        textrowcolumn = Split(oBookmark.Name, "R")(0)
                        myFirstChar = Split(oBookmark.Name, "R")(1)
                        mylastchar = Split(oBookmark.Name, "R")(2)
                        If (myFirstChar = CriteriaLabel.Text And Workbook.Application.Range(mylastchar).Column() >= Workbook.Application.Range(ffirst).Column()) Then
                            ' Columns after the last selected column (myval) move left by
                            ' columnsize; columns from the first to the last selected column are
                            ' removed. With "C3:E9", G becomes D and D is removed.
                            If (Workbook.Application.Range(mylastchar).Column() > Workbook.Application.Range(myval).Column()) Then
                                mylastchar = Replace(Workbook.Application.Range(mylastchar).Offset(0, -columnsize).Address(), "$", String.Empty)
                                count = count + 1
                                oBookmark.Select()
                                oBookmark.Delete()
                                newname = "R" + myFirstChar + "R" + mylastchar
                                While (wrd.ActiveDocument.Bookmarks.Exists(newname))
                                    newname = newname + "R"
                                End While
                                With wrd.ActiveDocument.Bookmarks
                                    .Add(newname, wrd.Selection.Range)
                                    .DefaultSorting = word.WdBookmarkSortBy.wdSortByLocation
                                    .ShowHidden = False
                                End With
                            Else
                                ' Removal here needs no Select, because no replacement bookmark is
                                ' added.
                                oBookmark.Delete()
                                count = count + 1
                            End If
                        End If
                    End If
                Next
            ElseIf ActionComboBox.Text = "Range Down" Then
                ' Only the cells of the stored range are deleted, and the cells below them in the
                ' same columns move up.
                Workbook.Sheets(SheetLabel.Text).Range(RangeLabel.Text).Delete(excel.XlDeleteShiftDirection.xlShiftUp)
                For Each oBookmark In wrd.ActiveDocument.Bookmarks.Cast(Of Object)().ToList()
                    If InStr(1, oBookmark.Name, "EXCEL") > 0 Then
                        textrowcolumn = Split(oBookmark.Name, "R")(0)
                        myFirstChar = Split(oBookmark.Name, "R")(1)
                        mylastchar = Split(oBookmark.Name, "R")(2)
                        If (myFirstChar = CriteriaLabel.Text And Workbook.Application.Range(mylastchar).Row() >= Workbook.Application.Range(ffirst).Row() And
                            Workbook.Application.Range(mylastchar).Column() >= Workbook.Application.Range(ffirst).Column() And Workbook.Application.Range(mylastchar).Column() <= Workbook.Application.Range(myval).Column()) Then
                            ' Within the selected columns, rows below the last selected row move
                            ' up by rowsize; rows from the first through the last are removed.
                            ' With A3:B5, B8 becomes B5 and B4 and B5 are removed.
                            If (Workbook.Application.Range(mylastchar).Row() > Workbook.Application.Range(myval).Row()) Then
                                mylastchar = Replace(Workbook.Application.Range(mylastchar).Offset(-rowsize, 0).Address(), "$", String.Empty)
                                count = count + 1
                                oBookmark.Select()
                                oBookmark.Delete()
                                newname = "R" + myFirstChar + "R" + mylastchar
                                While (wrd.ActiveDocument.Bookmarks.Exists(newname))
                                    newname = newname + "R"
                                End While
                                With wrd.ActiveDocument.Bookmarks
                                    .Add(newname, wrd.Selection.Range)
                                    .DefaultSorting = word.WdBookmarkSortBy.wdSortByLocation
                                    .ShowHidden = False
                                End With
                            Else
                                oBookmark.Delete()
                                count = count + 1
                            End If
                        End If
                    End If
                Next
            ElseIf ActionComboBox.Text = "Range Right" Then
                ' Only the cells of the stored range are deleted, and the cells to their right in
                ' the same rows move left; with "B4:C5", E4 becomes C4.
                Workbook.Sheets(SheetLabel.Text).Range(RangeLabel.Text).Delete(excel.XlDeleteShiftDirection.xlShiftToLeft)
                For Each oBookmark In wrd.ActiveDocument.Bookmarks.Cast(Of Object)().ToList()
                    If InStr(1, oBookmark.Name, "EXCEL") > 0 Then
                        textrowcolumn = Split(oBookmark.Name, "R")(0)
                        myFirstChar = Split(oBookmark.Name, "R")(1)
                        mylastchar = Split(oBookmark.Name, "R")(2)
                        If (myFirstChar = CriteriaLabel.Text And Workbook.Application.Range(mylastchar).Column() >= Workbook.Application.Range(ffirst).Column() And
                        Workbook.Application.Range(mylastchar).Row() >= Workbook.Application.Range(ffirst).Row() And Workbook.Application.Range(mylastchar).Row() <= Workbook.Application.Range(myval).Row()) Then
                            ' Within the selected rows, columns right of the last selected column
                            ' move left by columnsize; columns from the first through the last
                            ' are removed.
                            If (Workbook.Application.Range(mylastchar).Column() > Workbook.Application.Range(myval).Column()) Then
                                mylastchar = Replace(Workbook.Application.Range(mylastchar).Offset(0, -columnsize).Address(), "$", String.Empty)
                                count = count + 1
                                oBookmark.Select()
                                oBookmark.Delete()
                                newname = "R" + myFirstChar + "R" + mylastchar
                                While (wrd.ActiveDocument.Bookmarks.Exists(newname))
                                    newname = newname + "R"
                                End While
                                With wrd.ActiveDocument.Bookmarks
                                    .Add(newname, wrd.Selection.Range)
                                    .DefaultSorting = word.WdBookmarkSortBy.wdSortByLocation
                                    .ShowHidden = False
                                End With
                            Else
                                ' A bookmark on a deleted cell of the selected rows is removed and
                                ' counted.
                                oBookmark.Delete()
                                count = count + 1

                            End If

                        End If
                    End If
                Next
            End If
        End If
        ' Every EXCEL bookmark is re-added under the name rebuilt from its segments, whether or
        ' not it moved, which drops an "R" appended above. This pass does not add to count.
        For Each oBookmark In wrd.ActiveDocument.Bookmarks.Cast(Of Object)().ToList()
            ' Runs in every mode, including when no shift happened, so names stay in the
            ' two-segment form even after a plain Apply.
            If InStr(1, oBookmark.Name, "EXCEL") > 0 Then
                textrowcolumn = Split(oBookmark.Name, "R")(0)
                myFirstChar = Split(oBookmark.Name, "R")(1)
                mylastchar = Split(oBookmark.Name, "R")(2)
                oBookmark.Select()
                oBookmark.Delete()
                ' Rebuilding from segments 1 and 2 drops an "R" added as a suffix; if that name is
                ' still taken, an "R" is appended again and kept.
                cleanname = "R" + myFirstChar + "R" + mylastchar
                While (wrd.ActiveDocument.Bookmarks.Exists(cleanname))
                    cleanname = cleanname + "R"
                End While
                With wrd.ActiveDocument.Bookmarks
                    .Add(cleanname, wrd.Selection.Range)
                    .DefaultSorting = word.WdBookmarkSortBy.wdSortByLocation
                    .ShowHidden = False
                End With
            End If
        Next
        ' The total reflects bookmarks shifted plus bookmarks removed in the chosen action.
        MsgBox("Done, " & count & " Excel references ")

    End Sub

    ''' <summary>
    ''' Nothing runs on load, so the labels get their values only from RunButton_Click.
    ''' </summary>
    Private Sub excelchange_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub


End Class
End Namespace
