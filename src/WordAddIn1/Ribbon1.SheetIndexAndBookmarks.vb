' Three ribbon handlers that work across a running Excel instance and the active Word document.
' The first builds or reuses an index worksheet in the active workbook, then stores that sheet and
' a table taken from it in OfficeObjects. The second walks every bookmark of the active document,
' hidden ones included, and calls a method named by a resource string on each one. The third fills
' a ListingForm with matching bookmarks, looks each one up in the sheet picked by the index table,
' and marks whether the two values agree. The index handler has to run first, because the third
' handler reads OfficeObjects.IndexSheet and IndexTable.
Imports System.Windows.Forms
Imports Microsoft.Office.Tools.Ribbon
Imports Excel = Microsoft.Office.Interop.Excel
Imports Word = Microsoft.Office.Interop.Word


Namespace WordAddIn1
Partial Public Class Ribbon1
    Inherits RibbonBase

    Private Sub CreateSheetIndex(ByVal sender As System.Object, ByVal e As RibbonControlEventArgs) Handles ButtonTwelve.Click
        ' The handler goes on only if the add-in is registered or a trial is active; otherwise the
        ' registration prompt is shown and nothing else happens.
        If Not LicenseGuard.IsRegistered() AndAlso Not LicenseGuard.IsTrialActive() Then
            LicenseGuard.ShowRegistration()
            Exit Sub
        End If


        Dim ExcelApp As Excel.Application

        Try

            ' GetObject with no path attaches to an instance that is already running, so this
            ' handler never starts Excel itself; if none is running it shows a message and stops.
            ExcelApp = GetObject(, ResourceStrings.GetResourceString(-1402915953))
        Catch ex As Exception

            MsgBox(ResourceStrings.GetResourceString(-1402913325))
            Exit Sub
        End Try

        Dim wbb As Excel.Workbook
        wbb = ExcelApp.ActiveWorkbook

        If wbb Is Nothing Then
            MsgBox(ResourceStrings.GetResourceString(-1402914243))
        Else
            '检查工作薄中是否包含灌装中间表

            Dim shcount As Integer
            ' exit_flag starts at 0 and becomes 1 if any sheet's late-bound property equals the
            ' index sheet's name; the loop keeps scanning after a hit.
            Dim exit_flag As Integer

            For shcount = 1 To wbb.Sheets.Count
                If CallByName(wbb.Sheets(shcount), ResourceStrings.GetResourceString(-1402916962), CallType.Get) = ResourceStrings.GetResourceString(-1402914338) Then
                    exit_flag = 1

                End If
            Next

            If exit_flag = 1 Then
                ' This is the reuse path: it fetches a range from the existing index sheet and
                ' passes it to an Application member to get the table, then stores both for
                ' ShowBookmarkMatches.
                OfficeObjects.IndexSheet = CallByName(wbb.Sheets(ResourceStrings.GetResourceString(-1402914338)), ResourceStrings.GetResourceString(-1402914349), CallType.Get, ResourceStrings.GetResourceString(-1402913286))
                OfficeObjects.IndexTable = CallByName(wbb.Application, ResourceStrings.GetResourceString(-1402913299), CallType.Get, OfficeObjects.IndexSheet)
                MsgBox(ResourceStrings.GetResourceString(-1402914324))
                Exit Sub

            End If

            ' Style 1 shows OK and Cancel, and Cancel leaves the workbook unchanged.
            If MsgBox(ResourceStrings.GetResourceString(-1402914331), 1) = vbCancel Then Exit Sub

            ' The new sheet goes after the last one and becomes active, which is why the next line
            ' renames the active sheet.
            wbb.Sheets.Add(After:=wbb.Sheets(wbb.Sheets.Count))
            CallByName(wbb.ActiveSheet, ResourceStrings.GetResourceString(-1402916962), CallType.Let, ResourceStrings.GetResourceString(-1402914338))
            ' For sheet i, column 2 of row i gets that sheet's property, and column 1 gets two
            ' characters starting at position 2 from the cell in row 1, column 26+i. For example,
            ' i=1 reads column 27. The count includes the new index sheet, so it lists itself.
            For i = 1 To wbb.Sheets.Count
                CallByName(CallByName(wbb.Sheets(ResourceStrings.GetResourceString(-1402914338)), ResourceStrings.GetResourceString(-1402914283), CallType.Get, i, 2), ResourceStrings.GetResourceString(-1402914372), CallType.Let, CallByName(wbb.Sheets(i), ResourceStrings.GetResourceString(-1402916962), CallType.Get))
                CallByName(CallByName(wbb.Sheets(ResourceStrings.GetResourceString(-1402914338)), ResourceStrings.GetResourceString(-1402914283), CallType.Get, i, 1), ResourceStrings.GetResourceString(-1402914372), CallType.Let, Mid(CStr(CallByName(CallByName(wbb.Sheets(ResourceStrings.GetResourceString(-1402914338)), ResourceStrings.GetResourceString(-1402914283), CallType.Get, 1, 26 + i), ResourceStrings.GetResourceString(-1402920793), CallType.Get)), 2, 2))
            Next
            OfficeObjects.IndexSheet = CallByName(wbb.Sheets(ResourceStrings.GetResourceString(-1402914338)), ResourceStrings.GetResourceString(-1402914349), CallType.Get, ResourceStrings.GetResourceString(-1402913286))
            ' The same steps as the reuse path, but the table is fetched through a different
            ' Application member name.
            OfficeObjects.IndexTable = CallByName(wbb.Application, ResourceStrings.GetResourceString(-1402913312), CallType.Get, OfficeObjects.IndexSheet)
            MsgBox(ResourceStrings.GetResourceString(-1402914324))

        End If

    End Sub

    Private Sub RemoveBookmarks(ByVal sender As System.Object, ByVal e As RibbonControlEventArgs) Handles ButtonThirteen.Click
        ' Any failing call is skipped and the next statement runs, so one bookmark that fails does
        ' not stop the loop.
        On Error Resume Next
        Dim app As Word.Application '宏所在的Application
        Dim bm As Object
        app = Globals.ThisAddIn.Application
        ' ShowHidden is set before the prompt, so hidden bookmarks are counted and it stays set
        ' even if the user cancels.
        app.ActiveDocument.Bookmarks.ShowHidden = True

        If MsgBox(ResourceStrings.GetResourceString(-1402912788), 1) = MsgBoxResult.Cancel Then Exit Sub
        ' From the last one back, so each deletion leaves the ones still to come in place.
        For bm = app.ActiveDocument.Bookmarks.Count To 1 Step -1
            CallByName(app.ActiveDocument.Bookmarks(bm), ResourceStrings.GetResourceString(-1402912879), CallType.Method)

        Next
        MsgBox(ResourceStrings.GetResourceString(-1402914324))

    End Sub
    Private Sub ShowBookmarkMatches(ByVal sender As System.Object, ByVal e As RibbonControlEventArgs) Handles ButtonFive.Click
        If Not LicenseGuard.IsRegistered() AndAlso Not LicenseGuard.IsTrialActive() Then
            LicenseGuard.ShowRegistration()
            Exit Sub
        End If


        ' If Excel is not running, the failed GetObject and ActiveWorkbook calls are skipped, wbb
        ' stays Nothing and the message below is shown.
        On Error Resume Next
        Dim app As Word.Application '宏所在的Application
        Dim bm As Object
        Dim i As Integer, findnumber As Integer
        app = Globals.ThisAddIn.Application
        Dim ExcelApp As Excel.Application
        ExcelApp = GetObject(, ResourceStrings.GetResourceString(-1402915953))

        Dim wbb As Excel.Workbook
        wbb = ExcelApp.ActiveWorkbook

        If wbb Is Nothing Then
            MsgBox(ResourceStrings.GetResourceString(-1402914243))
            Exit Sub
        End If
        Dim mysheet As String
        mysheet = String.Empty

        ' One non-empty cell in the index sheet ends the run.
        If wbb.Application.WorksheetFunction.CountA(OfficeObjects.IndexSheet) = 1 Then
            MsgBox(ResourceStrings.GetResourceString(-1402914393))
            Exit Sub

        End If


        ' The form is shown non-modally and kept on top, so rows appear while the loop fills it.
        Dim fpan As New ListingForm()
        fpan.Show()
        fpan.TopMost = True


        Dim kk As ListViewItem

        i = 1

        ' Only bookmarks whose late-bound property contains the resource string get a row, and i
        ' numbers only those.
        For Each bm In app.ActiveDocument.Bookmarks
            If InStr(1, CallByName(bm, ResourceStrings.GetResourceString(-1402913516), CallType.Get), ResourceStrings.GetResourceString(-1402913525)) > 0 Then
                findnumber = 0
                kk = fpan.ResultsView.Items.Add(i)
                i = i + 1
                ' The row gets two columns: the bookmark's property, then the text of the object
                ' returned by another bookmark member; that text is compared with the Excel value
                ' below.
                CallByName(kk.SubItems, ResourceStrings.GetResourceString(-1402920699), CallType.Method, CallByName(bm, ResourceStrings.GetResourceString(-1402913516), CallType.Get))
                CallByName(kk.SubItems, ResourceStrings.GetResourceString(-1402920699), CallType.Method, CallByName(CallByName(bm, ResourceStrings.GetResourceString(-1402914788), CallType.Get), ResourceStrings.GetResourceString(-1402913230), CallType.Get))

                Dim lianjian, pinming As String
                ' The bookmark value is split by a separator and zero-based parts 1 and 2 are
                ' kept. For example, "a|b|c" split on "|" gives lianjian "b" and pinming "c".
                lianjian = Split(CallByName(bm, ResourceStrings.GetResourceString(-1402916962), CallType.Get), ResourceStrings.GetResourceString(-1402914652))(1)
                pinming = Split(CallByName(bm, ResourceStrings.GetResourceString(-1402916962), CallType.Get), ResourceStrings.GetResourceString(-1402914652))(2)
                ' The upper bound is read by late binding from a member of IndexSheet.
                For iotext = 1 To CallByName(CallByName(OfficeObjects.IndexSheet, ResourceStrings.GetResourceString(-1402913473), CallType.Get), ResourceStrings.GetResourceString(-1402914445), CallType.Get)
                    ' Row 1 of the index table holds Like patterns and row 2 holds sheet names.
                    ' The first pattern that matches wins.
                    If lianjian Like OfficeObjects.IndexTable(1, iotext) Then
                        mysheet = OfficeObjects.IndexTable(2, iotext)
                        ' The cell for pinming is looked up in the chosen sheet; one resource
                        ' string is removed from its property and the result is trimmed to give
                        ' the Excel value column.
                        kk.SubItems.Add(Trim(Replace(CallByName(CallByName(wbb.Sheets(mysheet), ResourceStrings.GetResourceString(-1402914349), CallType.Get, pinming), ResourceStrings.GetResourceString(-1402914627), CallType.Get), ResourceStrings.GetResourceString(-1402914732), String.Empty)))


                        findnumber = findnumber + 1

                        Exit For


                    Else
                        ' mysheet is cleared for every pattern that fails, so it is still set
                        ' after the loop only when Exit For left a match.
                        mysheet = String.Empty

                    End If


                Next
                If findnumber = 0 Then
                    ' When no pattern matched, a placeholder is added where the Excel value would
                    ' go.
                    kk.SubItems.Add(ResourceStrings.GetResourceString(-1402913486))

                End If

                If mysheet <> String.Empty Then

                    ' The same cleaned Excel value is rebuilt and compared with the bookmark text
                    ' from the earlier column; equal adds one marker, different adds the other.
                    If Trim(Replace(CallByName(CallByName(wbb.Sheets(mysheet), ResourceStrings.GetResourceString(-1402914349), CallType.Get, pinming), ResourceStrings.GetResourceString(-1402914627), CallType.Get), ResourceStrings.GetResourceString(-1402914732), String.Empty)) = CallByName(CallByName(bm, ResourceStrings.GetResourceString(-1402914788), CallType.Get), ResourceStrings.GetResourceString(-1402913230), CallType.Get) Then

                        kk.SubItems.Add(ResourceStrings.GetResourceString(-1402913495))

                    Else

                        kk.SubItems.Add(ResourceStrings.GetResourceString(-1402913574))
                    End If




                End If

            End If
        Next

    End Sub
End Class
End Namespace
