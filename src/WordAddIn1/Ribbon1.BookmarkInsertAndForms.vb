' Ribbon handlers for a Word add-in. One attaches to a running Excel instance and turns cells of
' the active sheet into Word bookmarks. Another removes the bookmarks inside the Word selection, a
' checkbox reports or seeds two user settings, and the rest open modeless windows. Both bookmark
' handlers pass through the same LicenseGuard gate first. The bookmark builder reads its pattern
' and prefix pairs from OfficeObjects.IndexSheet and OfficeObjects.IndexTable, so those must be
' filled before it runs.
Imports Microsoft.Office.Tools.Ribbon
Imports Microsoft.Office.Interop.Excel
Imports Microsoft.Office.Interop
Imports System.Management
Imports Microsoft.Win32
Imports System.Windows.Forms.Form

Namespace WordAddIn1
Partial Public Class Ribbon1
    Inherits Microsoft.Office.Tools.Ribbon.RibbonBase

    ''' <summary>
    ''' Scans the cells covered by Excel's current selection row by row and keeps each cell whose
    ''' read property differs from the cell one row above. For each kept cell it matches the cell's
    ''' text against the IndexTable patterns and, on the first match, adds a bookmark named from the
    ''' paired entry and the cell's text.
    ''' </summary>
    Private Sub InsertBookmarkFromSheet(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles ButtonEleven.Click
        ' Registered users pass straight through, and unregistered users pass only while the trial
        ' is active; otherwise the registration prompt is shown and nothing else runs.
        If LicenseGuard.IsRegistered() Then
        ElseIf Not LicenseGuard.IsTrialActive() Then
            LicenseGuard.ShowRegistration()
            Exit Sub
        End If
        ' From here every runtime error is skipped and the next statement runs, so a failed COM
        ' call does not raise, and the closing message box is still reached.
        On Error Resume Next
        Dim app As Word.Application = Globals.ThisAddIn.Application
        Dim xlapp As Excel.Application
        Dim X As Excel.Workbook
        Dim m As Integer
        Dim a As Object
        Dim b, c, f As String
        ' GetObject with an empty path attaches to an application that is already running instead
        ' of starting a new one.
        xlapp = GetObject(, ResourceStrings.GetResourceString(-1402915953))
        X = xlapp.ActiveWorkbook
        ' A CountA of exactly 1 means the index sheet holds a single non-empty cell, which is
        ' treated as having no pattern rows, so the user is told and nothing is added.
        If X.Application.WorksheetFunction.CountA(OfficeObjects.IndexSheet) = 1 Then
            MsgBox(ResourceStrings.GetResourceString(-1402914393), vbOKOnly)
            Exit Sub
        End If
        Dim x1, x2 As Integer
        x1 = app.Selection.Range.Information(Word.WdInformation.wdEndOfRangeRowNumber)
        x2 = app.Selection.Range.Information(Word.WdInformation.wdEndOfRangeColumnNumber)
        ' hn and ln bound the row and column loops, and each is read through a two-step property
        ' chain on Excel's selection.
        Dim hn As Integer = CallByName(CallByName(X.Application.Selection, ResourceStrings.GetResourceString(-1402914436), CallType.Get),
                                       ResourceStrings.GetResourceString(-1402914445), CallType.Get)
        Dim ln As Integer = CallByName(CallByName(X.Application.Selection, ResourceStrings.GetResourceString(-1402914457), CallType.Get),
                                       ResourceStrings.GetResourceString(-1402914445), CallType.Get)
        For i As Integer = 1 To hn
            For j As Integer = 1 To ln
                ' m offsets the column read for f and c to (i, j + m); it starts at 0 and is reset
                ' after each row, so while it is 0 this bound is simply ln.
                If j <= ln - m Then
                    ' Compares a property of cell (i, j) with the same property of cell (i - 1,
                    ' j), so only cells that differ from the cell directly above go on to
                    ' matching.
                    If CallByName(CallByName(CallByName(CallByName(CallByName(X.Application.ActiveSheet,
                                                                              ResourceStrings.GetResourceString(-1402914185), CallType.Get),
                                                                   ResourceStrings.GetResourceString(-1402914203), CallType.Get),
                                                        ResourceStrings.GetResourceString(-1402914283), CallType.Get, i, j),
                                             ResourceStrings.GetResourceString(-1402914535), CallType.Get),
                                  ResourceStrings.GetResourceString(-1402920793), CallType.Get) <>
                       CallByName(CallByName(CallByName(CallByName(CallByName(X.Application.ActiveSheet,
                                                                              ResourceStrings.GetResourceString(-1402914185), CallType.Get),
                                                                   ResourceStrings.GetResourceString(-1402914203), CallType.Get),
                                                        ResourceStrings.GetResourceString(-1402914283), CallType.Get, i - 1, j),
                                             ResourceStrings.GetResourceString(-1402914535), CallType.Get),
                                  ResourceStrings.GetResourceString(-1402920793), CallType.Get) Then
                        ' f is the text matched against the IndexTable patterns, and the match
                        ' decides which prefix b is used.
                        f = CStr(CallByName(CallByName(CallByName(CallByName(CallByName(X.Application.ActiveSheet,
                                                                                        ResourceStrings.GetResourceString(-1402914185), CallType.Get),
                                                                             ResourceStrings.GetResourceString(-1402914203), CallType.Get),
                                                                  ResourceStrings.GetResourceString(-1402914283), CallType.Get, i, j + m),
                                                       ResourceStrings.GetResourceString(-1402914551), CallType.Get),
                                            ResourceStrings.GetResourceString(-1402916962), CallType.Get))
                        ' Walks the index entries in order, and the first matching pattern wins
                        ' because both outcomes below leave this loop.
                        For a = 1 To CallByName(CallByName(OfficeObjects.IndexSheet, ResourceStrings.GetResourceString(-1402913585), CallType.Get),
                                                ResourceStrings.GetResourceString(-1402914445), CallType.Get)
                            '判断q值包含
                            If f Like OfficeObjects.IndexTable(2, a) Then
                                ' Reached when f matches under VB Like rules, where * stands for
                                ' any run of characters, ? for one character and # for one digit;
                                ' for example, the pattern A* matches "A12". b then takes the
                                ' paired entry from row 1 of IndexTable.
                                b = CStr(OfficeObjects.IndexTable(1, a))
                                ' c is the cell's text with one substring removed, ready to become
                                ' part of the bookmark name.
                                c = Replace(CStr(CallByName(CallByName(CallByName(CallByName(X.Application.ActiveSheet,
                                                                                             ResourceStrings.GetResourceString(-1402914185), CallType.Get),
                                                                                  ResourceStrings.GetResourceString(-1402914203), CallType.Get),
                                                                       ResourceStrings.GetResourceString(-1402914283), CallType.Get, i, j + m),
                                                            ResourceStrings.GetResourceString(-1402920793), CallType.Get)),
                                            ResourceStrings.GetResourceString(-1402914511), String.Empty)
                                ' A bookmark is added only when this cell property is set;
                                ' otherwise the pattern loop is left without adding one.
                                If CallByName(CallByName(CallByName(CallByName(X.Application.ActiveSheet,
                                                                               ResourceStrings.GetResourceString(-1402914185), CallType.Get),
                                                                    ResourceStrings.GetResourceString(-1402914203), CallType.Get),
                                                         ResourceStrings.GetResourceString(-1402914283), CallType.Get, i, j + m),
                                              ResourceStrings.GetResourceString(-1402914372), CallType.Get) IsNot Nothing Then
                                    Dim bkmname, bkm As String
                                    ' bkm wraps b and c in fixed separators. bkmname then adds a
                                    ' prefix, swaps the separator between b and c for another
                                    ' string and strips the remaining pieces.
                                    bkm = ResourceStrings.GetResourceString(-1402914519) & b & ResourceStrings.GetResourceString(-1402914527) & c & ResourceStrings.GetResourceString(-1402914599)
                                    bkmname = ResourceStrings.GetResourceString(-1402913598) &
                                        Replace(Replace(Replace(Replace(Replace(bkm,
                                            ResourceStrings.GetResourceString(-1402914527), ResourceStrings.GetResourceString(-1402914652)),
                                            ResourceStrings.GetResourceString(-1402914519), String.Empty),
                                            ResourceStrings.GetResourceString(-1402914599), String.Empty),
                                            ResourceStrings.GetResourceString(-1402914724), String.Empty),
                                            ResourceStrings.GetResourceString(-1402914732), String.Empty)
                                    ' Bookmark names must be unique in a document, so a fixed
                                    ' suffix is appended until the name is free; if the name and
                                    ' its once-suffixed form both exist, the suffix ends up added
                                    ' twice.
                                    Do While app.ActiveDocument.Bookmarks.Exists(bkmname)
                                        bkmname = bkmname & ResourceStrings.GetResourceString(-1402914740)
                                    Loop
                                    With app.ActiveDocument.Bookmarks
                                        ' Every bookmark goes on the same Word selection range, so
                                        ' all matches from one run share that location.
                                        .Add(bkmname, app.Selection.Range)
                                        .DefaultSorting = Word.WdBookmarkSortBy.wdSortByLocation
                                        .ShowHidden = False
                                    End With
                                    '书签结束
                                    Exit For
                                Else
                                    Exit For
                                End If
                            End If
                            ' Cleared after each entry that did not match, so b holds nothing
                            ' stale when the next entry is tested.
                            b = String.Empty
                        Next
                    End If
                End If
            Next
            m = 0
        Next
        ' Shown once the scan ends, whatever happened, including runs where errors were skipped.
        MsgBox(ResourceStrings.GetResourceString(-1402914324))
    End Sub

    ''' <summary>
    ''' Invokes a named method on each bookmark found in the current Word selection, behind the same
    ''' license gate as the bookmark builder.
    ''' </summary>
    Private Sub DeleteSelectedBookmarks(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles ButtonSix.Click
        If LicenseGuard.IsRegistered() Then
        ElseIf Not LicenseGuard.IsTrialActive() Then
            LicenseGuard.ShowRegistration()
            Exit Sub
        End If
        ' A failure on one bookmark is skipped and the loop moves on to the next index.
        On Error Resume Next
        Dim app As Word.Application = Globals.ThisAddIn.Application
        '批量删除selectedbm（因为包含删除的目的）
        ' From the last one back, so each deletion leaves the ones still to come in place.
        For xs As Integer = app.Selection.Bookmarks.Count To 1 Step -1
            CallByName(app.Selection.Bookmarks(xs), ResourceStrings.GetResourceString(-1402913545), CallType.Method)
        Next
        ' Shown once the loop ends, with the same message the bookmark builder uses.
        MsgBox(ResourceStrings.GetResourceString(-1402914324))
    End Sub

    ''' <summary>
    ''' Each click creates a new yanse window, so repeated clicks open several of them; Show does
    ''' not block, and TopMost keeps the window above others.
    ''' </summary>
    Private Sub OpenYanseForm(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles ButtonFifteen.Click
        Dim yansefrome As New yanse
        yansefrome.Show()
        yansefrome.TopMost = True
    End Sub

    ''' <summary>
    ''' Does the same as OpenYanseForm, but from a different ribbon button.
    ''' </summary>
    Private Sub OpenYanseWindow(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles ButtonTwentyOne.Click

        Dim yansefrome As New yanse
        yansefrome.Show()
        yansefrome.TopMost = True
    End Sub

    ''' <summary>
    ''' When the box is checked and d1 is already set, only d1 is reported. When it is checked and
    ''' d1 is empty, a default is first stored in d1 and 7 in d2, then d1 is reported. When it is
    ''' unchecked, a separate message is shown.
    ''' </summary>
    Private Sub ReportHighlightSetting(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles CheckBox1.Click
        If CheckBox1.Checked = True And My.Settings.d1 <> String.Empty Then
            MsgBox(ResourceStrings.GetResourceString(-1402913773) & My.Settings.d1)
        ElseIf CheckBox1.Checked = True And My.Settings.d1 = String.Empty Then
            My.Settings.d1 = ResourceStrings.GetResourceString(-1402913067)
            My.Settings.d2 = 7
            MsgBox(ResourceStrings.GetResourceString(-1402913773) & My.Settings.d1)
        Else
            MsgBox(ResourceStrings.GetResourceString(-1402913736))
        End If

    End Sub

    ''' <summary>
    ''' Opens a new ColorSettingsForm on each click without blocking and keeps it on top.
    ''' </summary>
    Private Sub OpenColorSettingsForm(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles ButtonSixteen.Click
        Dim baol As New ColorSettingsForm
        baol.Show()
        baol.TopMost = True
    End Sub



    ''' <summary>
    ''' Opens a new 微信 window on each click without blocking and keeps it on top.
    ''' </summary>
    Private Sub OpenWeChatWindow(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles ButtonNineteen.Click
        Dim wx As New 微信
        wx.Show()
        wx.TopMost = True
    End Sub
End Class
End Namespace
