' Ribbon click handlers that link Word with a running Excel instance. One shows the position of
' the table under the caret, counted from the document start. Another copies a value from the
' active Excel sheet into the first cell of the first Word table. The last attaches to Excel's
' active workbook, finds or builds a sheet named 扫荡数据, and keeps that sheet and the result of the
' workbook macro getline in OfficeObjects.
Imports WordAddIn1.ThisAddIn
Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Management
Imports System.Web.Script.Serialization

Namespace WordAddIn1
Partial Public Class Ribbon1
    Inherits Microsoft.Office.Tools.Ribbon.RibbonBase

    Friend WithEvents FirstButton As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents FirstSeparator As Microsoft.Office.Tools.Ribbon.RibbonSeparator
    Friend WithEvents SecondButton As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents SecondSeparator As Microsoft.Office.Tools.Ribbon.RibbonSeparator
    Friend WithEvents ThirdButton As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents ThirdSeparator As Microsoft.Office.Tools.Ribbon.RibbonSeparator
    Friend WithEvents ButtonGroup As Microsoft.Office.Tools.Ribbon.RibbonGroup
    Friend WithEvents FourthButton As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents FifthButton As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents SixthButton As Microsoft.Office.Tools.Ribbon.RibbonButton

    Private Sub OnRibbonLoad(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonUIEventArgs) Handles MyBase.Load

    End Sub

    ''选中表格后，快捷按钮显示表格数量
    Private Sub CountTablesInSelection(ByVal sender As System.Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles ButtonNine.Click
        ' Errors from the Word calls below are ignored, and execution continues at the next
        ' statement.
        On Error Resume Next
        Dim application As Microsoft.Office.Interop.Word.Application

        application = Globals.ThisAddIn.Application

        With application.Selection
            ' This runs only when the selection is a bare insertion point inside a table, so a
            ' selected span of text shows nothing.
            If .Information(Microsoft.Office.Interop.Word.WdInformation.wdWithInTable) And .Type = Microsoft.Office.Interop.Word.WdSelectionType.wdSelectionIP Then
                With .Tables(1).Range
                    ' The range runs from the document start to the end of the caret's table, so
                    ' its table count is that table's position: with the caret in the third table,
                    ' the range holds three tables and 3 is shown.
                    With application.ActiveDocument.Range(Start:=0, End:=.End)
                        MsgBox(.Tables.Count)
                    End With

                End With
            End If


        End With
        application = Nothing

    End Sub



    Private Sub WriteFirstCellFromSheet(ByVal sender As Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles ButtonTen.Click
        ' The value is read through late-bound property calls whose names come from
        ' ResourceStrings, starting at the active sheet of OfficeObjects.ActiveWorkbook and
        ' passing through Cells(1, 1). It is converted to text for the table cell, and with no
        ' error trap a missing table raises an exception.
        Globals.ThisAddIn.Application.ActiveDocument.Tables(1).Cell(1, 1).Range.Text = CStr(CallByName(CallByName(CallByName(OfficeObjects.ActiveWorkbook.Application.ActiveSheet, ResourceStrings.GetResourceString(-1402914185), CallType.Get), ResourceStrings.GetResourceString(-1402914203), CallType.Get).Cells(1, 1), ResourceStrings.GetResourceString(-1402914295), CallType.Get))
    End Sub

    ''复制数据到目标文件的坐标表中，GetObject是用来打开已经打开的excel文件，可以直接定位到它下面
    Private Sub CreateIndexSheet(ByVal sender As Object, ByVal e As Microsoft.Office.Tools.Ribbon.RibbonControlEventArgs) Handles ButtonFour.Click
        On Error Resume Next
        Dim application As Microsoft.Office.Interop.Word.Application
        Dim xlsApp As Excel.Application
        Dim xlsBook As Excel.Workbook
        Dim iNumWorksheets, iWorksheet As Integer
        Dim aa, i As Integer
        application = Globals.ThisAddIn.Application
        ' GetObject attaches to an Excel instance that is already running; if none is running, the
        ' errors are skipped, xlsBook stays Nothing and the message below is shown.
        xlsApp = GetObject(Class:="Excel.Application")
        xlsBook = xlsApp.ActiveWorkbook
        If xlsBook Is Nothing Then
            MsgBox("该文件不存在，请先打开坐标表模板.xls")
        Else
            aa = 0
            iNumWorksheets = xlsBook.Sheets.Count
            For iWorksheet = 1 To iNumWorksheets
                If xlsBook.Sheets.Item(iWorksheet).Name = "扫荡数据" Then
                    aa = 1
                End If
            Next
            If aa = 1 Then
                OfficeObjects.IndexSheet = xlsBook.Sheets("扫荡数据")  ''获取打开文件的工作表
                ' This runs the macro getline in the Excel application, passing the sheet, and
                ' keeps its return value as the index table.
                OfficeObjects.IndexTable = xlsBook.Application.Run("getline", OfficeObjects.IndexSheet)
                MsgBox("已获取扫荡数据表坐标")
            Else
                ' i holds the dialog result here and is then reused as the loop counter.
                i = MsgBox("该文件尚未创建扫荡数据表，是否创建？", MsgBoxStyle.OkCancel)
                If i = MsgBoxResult.Cancel Then
                    Exit Sub
                Else

                    ' Adding after the last sheet makes the new sheet active, which is why the
                    ' next line can rename it through ActiveSheet.
                    xlsBook.Sheets.Add(After:=xlsBook.Sheets(xlsBook.Sheets.Count))
                    xlsBook.ActiveSheet.Name = "扫荡数据"
                    ' The count includes the new sheet, so with two original sheets rows 1 to 3
                    ' are filled: column B gets 1, 2 and 3, and column A gets characters two and
                    ' three of the formulas in row 1, columns AA, AB and AC.
                    For i = 1 To xlsBook.Sheets.Count
                        xlsBook.Sheets("扫荡数据").Cells(i, 2).value = i
                        xlsBook.Sheets("扫荡数据").Cells(i, 1).value = Mid(xlsBook.Sheets("扫荡数据").Cells(1, 26 + i).Formula, 2, 2)
                    Next
                    OfficeObjects.IndexSheet = xlsBook.Sheets("扫荡数据")  ''获取打开文件的工作表
                    ' Both branches store the same two values, so either path leaves OfficeObjects
                    ' in the same state.
                    OfficeObjects.IndexTable = xlsBook.Application.Run("getline", OfficeObjects.IndexSheet)
                    MsgBox("已获取扫荡数据表坐标")
                End If
            End If
        End If
    End Sub

End Class
End Namespace
