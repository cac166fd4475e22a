' Stand-in for Excel's object model (Microsoft.Office.Interop.Excel): Excel cannot run on Linux,
' so this is a small in-memory workbook/worksheet/range model with only the members the add-in calls.
' Limits: formulas are stored, never evaluated (Value of a formula cell stays as last set, else empty);
' FormulaR1C1 shares storage with Formula and A1 references inside formulas are NOT converted;
' Range.Value get/set and Font.Color get use the range's first cell (Font.Color set colours every cell).
' Input is built with: New Application (becomes the running Excel), app.AddWorkbook(),
' wb.Sheets.Add / wb.Sheets("Sheet1"), sheet.Cells(r, c).Value / .Formula / .Font.Color, wb.Macros("name") = Function(args) ...
Imports System.Collections
Imports System.Collections.Generic
Imports System.Runtime.InteropServices
Imports System.Text.RegularExpressions

Namespace Microsoft.Office.Interop.Excel

    Public Enum XlInsertShiftDirection
        xlShiftDown = -4121
        xlShiftToRight = -4161
    End Enum

    Public Enum XlDeleteShiftDirection
        xlShiftUp = -4162
        xlShiftToLeft = -4159
    End Enum

    Friend Module XlUtil
        Public Const MaxRow As Integer = 1048576
        Public Const MaxCol As Integer = 16384

        Public Function Fail(Optional msg As String = "Exception from HRESULT: 0x800A03EC") As COMException
            Return New COMException(msg, &H800A03EC)
        End Function

        Public Function Missing(o As Object) As Boolean
            Return o Is Nothing OrElse TypeOf o Is System.Reflection.Missing
        End Function

        Public Function ColName(c As Integer) As String
            Dim s = ""
            While c > 0
                s = ChrW(AscW("A"c) + (c - 1) Mod 26) & s
                c = (c - 1) \ 26
            End While
            Return s
        End Function

        Private Function ColNum(s As String) As Integer
            Dim n = 0
            For Each ch In s.ToUpperInvariant()
                n = n * 26 + (AscW(ch) - AscW("A"c) + 1)
            Next
            Return n
        End Function

        ' Parses an A1 address into (r1, c1, r2, c2); whole rows/columns run to the sheet edge.
        Public Function ParseA1(address As String) As Integer()
            Dim s = If(address, "").Trim()
            Dim m = Regex.Match(s, "^\$?([A-Za-z]{1,3})\$?([0-9]{1,7})(?::\$?([A-Za-z]{1,3})\$?([0-9]{1,7}))?$")
            Dim r1, c1, r2, c2 As Integer
            If m.Success Then
                c1 = ColNum(m.Groups(1).Value) : r1 = CInt(m.Groups(2).Value)
                c2 = c1 : r2 = r1
                If m.Groups(3).Success Then c2 = ColNum(m.Groups(3).Value) : r2 = CInt(m.Groups(4).Value)
            Else
                m = Regex.Match(s, "^\$?([A-Za-z]{1,3})(?::\$?([A-Za-z]{1,3}))?$")
                If m.Success Then
                    c1 = ColNum(m.Groups(1).Value)
                    c2 = If(m.Groups(2).Success, ColNum(m.Groups(2).Value), c1)
                    r1 = 1 : r2 = MaxRow
                Else
                    m = Regex.Match(s, "^\$?([0-9]{1,7}):\$?([0-9]{1,7})$")
                    ' Only single cells, rectangular ranges and whole rows or columns parse here;
                    ' a union such as A1,C3, a defined name or a sheet-qualified address throws,
                    ' though Excel accepts all three.
                    If Not m.Success Then Throw Fail()
                    r1 = CInt(m.Groups(1).Value) : r2 = CInt(m.Groups(2).Value)
                    c1 = 1 : c2 = MaxCol
                End If
            End If
            Dim res = {Math.Min(r1, r2), Math.Min(c1, c2), Math.Max(r1, r2), Math.Max(c1, c2)}
            If res(0) < 1 OrElse res(1) < 1 OrElse res(2) > MaxRow OrElse res(3) > MaxCol Then Throw Fail()
            Return res
        End Function
    End Module

    Public Class Application
        Private Shared _running As Application

        ''' <summary>The Excel instance GetObject(, "Excel.Application") finds, or Nothing.</summary>
        Public Shared ReadOnly Property Running As Application
            Get
                Return _running
            End Get
        End Property

        Public Sub New()
            _running = Me
        End Sub

        Public Sub Quit()
            If _running Is Me Then _running = Nothing
        End Sub

        Public Property ActiveWorkbook As Workbook
        Public Property Selection As Object
        Public Property ScreenUpdating As Boolean = True
        Public ReadOnly Property WorksheetFunction As New WorksheetFunction()

        Public ReadOnly Property ActiveSheet As Object
            Get
                Return If(ActiveWorkbook Is Nothing, Nothing, ActiveWorkbook.ActiveSheet)
            End Get
        End Property

        ''' <summary>Creates a workbook with one sheet "Sheet1" and makes it the active workbook.</summary>
        Public Function AddWorkbook() As Workbook
            ActiveWorkbook = New Workbook(Me)
            Return ActiveWorkbook
        End Function

        Public Function Range(Cell1 As Object, Optional Cell2 As Object = Nothing) As Range
            If ActiveWorkbook Is Nothing Then Throw Fail()
            Return ActiveWorkbook.ActiveSheet.Range(Cell1, Cell2)
        End Function

        Public Function Run(Macro As Object, ParamArray Args() As Object) As Object
            Dim name = CStr(Macro)
            Dim bang = name.LastIndexOf("!"c)
            ' The workbook part before the ! is dropped and the macro is looked up in the active
            ' workbook only, whereas Excel runs it from the workbook the name gives.
            Dim shortName = If(bang >= 0, name.Substring(bang + 1), name)
            Dim f As Func(Of Object(), Object) = Nothing
            If ActiveWorkbook Is Nothing OrElse Not ActiveWorkbook.Macros.TryGetValue(shortName, f) Then
                Throw Fail("Cannot run the macro '" & name & "'. The macro may not be available in this workbook or all macros may be disabled.")
            End If
            Return f(If(Args, New Object() {}))
        End Function
    End Class

    Public Class WorksheetFunction
        Public Function CountA(ParamArray Args() As Object) As Double
            Dim n As Double = 0
            For Each a In Args
                If TypeOf a Is Range Then
                    n += DirectCast(a, Range).NonEmptyCount()
                ElseIf TypeOf a Is Worksheet Then
                    n += DirectCast(a, Worksheet).Cells().NonEmptyCount()
                ElseIf TypeOf a Is Array Then
                    For Each item In DirectCast(a, Array)
                        If item IsNot Nothing Then n += 1
                    Next
                ElseIf Not Missing(a) Then
                    n += 1
                End If
            Next
            Return n
        End Function
    End Class

    Public Class Workbook
        Friend SheetList As New List(Of Worksheet)
        Friend SheetCounter As Integer = 0

        Public Sub New(app As Application)
            Application = app
            Sheets = New Sheets(Me)
            ActiveSheet = Sheets.Create(0)
        End Sub

        Public ReadOnly Property Application As Application
        Public ReadOnly Property Sheets As Sheets
        Public ReadOnly Property Worksheets As Sheets
            Get
                Return Sheets
            End Get
        End Property
        Public Property ActiveSheet As Worksheet
        ''' <summary>
        ''' Every workbook here is named Book1, whereas Excel numbers new workbooks Book1, Book2 and
        ''' so on.
        ''' </summary>
        Public Property Name As String = "Book1"
        Public ReadOnly Property Macros As New Dictionary(Of String, Func(Of Object(), Object))(StringComparer.OrdinalIgnoreCase)
    End Class

    Public Class Sheets
        Implements IEnumerable
        Private ReadOnly _wb As Workbook

        Friend Sub New(wb As Workbook)
            _wb = wb
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return _wb.SheetList.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(Index As Object) As Worksheet
            Get
                If TypeOf Index Is String Then
                    For Each ws In _wb.SheetList
                        If String.Equals(ws.Name, CStr(Index), StringComparison.OrdinalIgnoreCase) Then Return ws
                    Next
                    Throw New COMException("Invalid index.", &H8002000B)
                End If
                Dim i = CInt(Index)
                If i < 1 OrElse i > _wb.SheetList.Count Then Throw New COMException("Invalid index.", &H8002000B)
                Return _wb.SheetList(i - 1)
            End Get
        End Property

        Friend Function Create(position As Integer) As Worksheet
            Dim name As String
            Do
                _wb.SheetCounter += 1
                name = "Sheet" & _wb.SheetCounter
            Loop While _wb.SheetList.Exists(Function(w) String.Equals(w.Name, name, StringComparison.OrdinalIgnoreCase))
            Dim ws As New Worksheet(_wb, name)
            _wb.SheetList.Insert(position, ws)
            Return ws
        End Function

        Public Function Add(Optional Before As Object = Nothing, Optional After As Object = Nothing,
                            Optional Count As Object = Nothing, Optional Type As Object = Nothing) As Worksheet
            Dim n = If(Missing(Count), 1, CInt(Count))
            Dim ws As Worksheet = Nothing
            For k = 1 To n
                Dim pos As Integer
                If Not Missing(After) Then
                    pos = _wb.SheetList.IndexOf(DirectCast(After, Worksheet)) + 1
                ElseIf Not Missing(Before) Then
                    pos = _wb.SheetList.IndexOf(DirectCast(Before, Worksheet))
                Else
                    pos = Math.Max(0, _wb.SheetList.IndexOf(_wb.ActiveSheet))
                End If
                ws = Create(pos)
                _wb.ActiveSheet = ws
            Next
            Return ws
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _wb.SheetList.ToArray().GetEnumerator()
        End Function
    End Class

    Friend Class Cell
        Public Value As Object
        Public Formula As String
        Public FontColor As Double
        Public ReadOnly Property IsBlank As Boolean
            Get
                Return Value Is Nothing AndAlso Formula Is Nothing
            End Get
        End Property
    End Class

    Public Class Worksheet
        Friend Store As New Dictionary(Of Long, Cell)

        Friend Sub New(wb As Workbook, sheetName As String)
            Parent = wb
            Name = sheetName
        End Sub

        ''' <summary>
        ''' Any text is accepted as a name here, while Excel rejects a name already used in the
        ''' workbook, an empty one, one over 31 characters or one containing : \ / ? * [ or ].
        ''' </summary>
        Public Property Name As String
        Public ReadOnly Property Parent As Workbook
        Public ReadOnly Property Application As Application
            Get
                Return Parent.Application
            End Get
        End Property

        Public Sub Activate()
            Parent.ActiveSheet = Me
        End Sub

        Friend Shared Function Key(r As Integer, c As Integer) As Long
            Return CLng(r) * (MaxCol + 1) + c
        End Function

        Friend Function GetCell(r As Integer, c As Integer, create As Boolean) As Cell
            Dim cell As Cell = Nothing
            If Not Store.TryGetValue(Key(r, c), cell) AndAlso create Then
                cell = New Cell()
                Store(Key(r, c)) = cell
            End If
            Return cell
        End Function

        Public Function Cells(Optional RowIndex As Object = Nothing, Optional ColumnIndex As Object = Nothing) As Range
            Dim all As New Range(Me, 1, 1, MaxRow, MaxCol)
            If Missing(RowIndex) Then Return all
            Return all.Item(RowIndex, ColumnIndex)
        End Function

        Public Function Range(Cell1 As Object, Optional Cell2 As Object = Nothing) As Range
            Dim a = ToRange(Cell1)
            If Missing(Cell2) Then Return a
            Dim b = ToRange(Cell2)
            Return New Range(Me, Math.Min(a.R1, b.R1), Math.Min(a.C1, b.C1), Math.Max(a.R2, b.R2), Math.Max(a.C2, b.C2))
        End Function

        Private Function ToRange(o As Object) As Range
            If TypeOf o Is Range Then Return DirectCast(o, Range)
            Dim p = ParseA1(CStr(o))
            Return New Range(Me, p(0), p(1), p(2), p(3))
        End Function

        Public Function Rows(Optional RowIndex As Object = Nothing) As Range
            Return Cells().Rows(RowIndex)
        End Function

        Public Function Columns(Optional ColumnIndex As Object = Nothing) As Range
            Return Cells().Columns(ColumnIndex)
        End Function

        ' Moves every cell matching sel by (dr, dc); cells pushed off the sheet are dropped.
        Friend Sub Shift(sel As Func(Of Integer, Integer, Boolean), dr As Integer, dc As Integer)
            Dim moved As New Dictionary(Of Long, Cell)
            For Each kv In Store
                Dim r = CInt(kv.Key \ (MaxCol + 1)), c = CInt(kv.Key Mod (MaxCol + 1))
                If sel(r, c) Then r += dr : c += dc
                If r >= 1 AndAlso r <= MaxRow AndAlso c >= 1 AndAlso c <= MaxCol Then moved(Key(r, c)) = kv.Value
            Next
            Store = moved
        End Sub
    End Class

    Public Class Font
        Private ReadOnly _rng As Range
        Friend Sub New(rng As Range)
            _rng = rng
        End Sub

        Public Property Color As Double
            Get
                Dim cell = _rng.Worksheet.GetCell(_rng.R1, _rng.C1, False)
                Return If(cell Is Nothing, 0, cell.FontColor)
            End Get
            Set(value As Double)
                For r = _rng.R1 To _rng.R2
                    For c = _rng.C1 To _rng.C2
                        Dim cell = _rng.Worksheet.GetCell(r, c, value <> 0)
                        If cell IsNot Nothing Then cell.FontColor = value
                    Next
                Next
            End Set
        End Property
    End Class

    Public Class Range
        Implements IEnumerable
        Friend ReadOnly R1, C1, R2, C2 As Integer
        Private ReadOnly _mode As Integer ' 0 = cells, 1 = rows, 2 = columns (what Count and Item count)

        Friend Sub New(ws As Worksheet, r1 As Integer, c1 As Integer, r2 As Integer, c2 As Integer, Optional mode As Integer = 0)
            If r1 < 1 OrElse c1 < 1 OrElse r2 > MaxRow OrElse c2 > MaxCol OrElse r2 < r1 OrElse c2 < c1 Then Throw Fail()
            Worksheet = ws
            Me.R1 = r1 : Me.C1 = c1 : Me.R2 = r2 : Me.C2 = c2
            _mode = mode
        End Sub

        Public ReadOnly Property Worksheet As Worksheet
        Public ReadOnly Property Parent As Worksheet
            Get
                Return Worksheet
            End Get
        End Property
        Public ReadOnly Property Application As Application
            Get
                Return Worksheet.Application
            End Get
        End Property
        Public ReadOnly Property Row As Integer
            Get
                Return R1
            End Get
        End Property
        Public ReadOnly Property Column As Integer
            Get
                Return C1
            End Get
        End Property
        Public ReadOnly Property Font As New Font(Me)

        Private ReadOnly Property WholeRows As Boolean
            Get
                Return C1 = 1 AndAlso C2 = MaxCol
            End Get
        End Property
        Private ReadOnly Property WholeColumns As Boolean
            Get
                Return R1 = 1 AndAlso R2 = MaxRow
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Dim nr = R2 - R1 + 1, nc = C2 - C1 + 1
                Return If(_mode = 1, nr, If(_mode = 2, nc, CInt(CLng(nr) * nc)))
            End Get
        End Property

        ' Cells(i, j) relative to the range; a single index counts rows, columns or cells (row by row) as Excel does.
        Default Public ReadOnly Property Item(RowIndex As Object, Optional ColumnIndex As Object = Nothing) As Range
            Get
                Dim i = CInt(RowIndex)
                If Missing(ColumnIndex) Then
                    If _mode = 1 Then Return New Range(Worksheet, R1 + i - 1, C1, R1 + i - 1, C2, 1)
                    If _mode = 2 Then Return New Range(Worksheet, R1, C1 + i - 1, R2, C1 + i - 1, 2)
                    Dim nc = C2 - C1 + 1
                    Return New Range(Worksheet, R1 + (i - 1) \ nc, C1 + (i - 1) Mod nc, R1 + (i - 1) \ nc, C1 + (i - 1) Mod nc)
                End If
                Dim r = R1 + i - 1, c = C1 + CInt(ColumnIndex) - 1
                Return New Range(Worksheet, r, c, r, c)
            End Get
        End Property

        Public Function Cells(Optional RowIndex As Object = Nothing, Optional ColumnIndex As Object = Nothing) As Range
            Dim all As New Range(Worksheet, R1, C1, R2, C2)
            Return If(Missing(RowIndex), all, all.Item(RowIndex, ColumnIndex))
        End Function

        Public Function Rows(Optional RowIndex As Object = Nothing) As Range
            If Missing(RowIndex) Then Return New Range(Worksheet, R1, C1, R2, C2, 1)
            If TypeOf RowIndex Is String Then
                Dim s = CStr(RowIndex)
                Dim p = ParseA1(If(s.Contains(":"), s, s & ":" & s))
                Return New Range(Worksheet, R1 + p(0) - 1, C1, R1 + p(2) - 1, C2, 1)
            End If
            Return Rows().Item(RowIndex)
        End Function

        Public Function Columns(Optional ColumnIndex As Object = Nothing) As Range
            If Missing(ColumnIndex) Then Return New Range(Worksheet, R1, C1, R2, C2, 2)
            If TypeOf ColumnIndex Is String Then
                Dim p = ParseA1(CStr(ColumnIndex))
                Return New Range(Worksheet, R1, C1 + p(1) - 1, R2, C1 + p(3) - 1, 2)
            End If
            Return Columns().Item(ColumnIndex)
        End Function

        Public Function Address(Optional RowAbsolute As Object = True, Optional ColumnAbsolute As Object = True,
                                Optional ReferenceStyle As Object = Nothing, Optional External As Object = Nothing,
                                Optional RelativeTo As Object = Nothing) As String
            ' ReferenceStyle, External and RelativeTo are ignored, so the result is always A1 text
            ' with no book or sheet name, unlike Excel, which gives R1C1 text for xlR1C1 and
            ' prefixes the workbook and sheet when External is True.
            Dim rd = If(Missing(RowAbsolute) OrElse CBool(RowAbsolute), "$", "")
            Dim cd = If(Missing(ColumnAbsolute) OrElse CBool(ColumnAbsolute), "$", "")
            If WholeRows Then Return rd & R1 & ":" & rd & R2
            If WholeColumns Then Return cd & ColName(C1) & ":" & cd & ColName(C2)
            Dim a = cd & ColName(C1) & rd & R1
            If R1 = R2 AndAlso C1 = C2 Then Return a
            Return a & ":" & cd & ColName(C2) & rd & R2
        End Function

        Public Function Offset(Optional RowOffset As Object = 0, Optional ColumnOffset As Object = 0) As Range
            Dim dr = If(Missing(RowOffset), 0, CInt(RowOffset)), dc = If(Missing(ColumnOffset), 0, CInt(ColumnOffset))
            Return New Range(Worksheet, R1 + dr, C1 + dc, R2 + dr, C2 + dc)
        End Function

        Public Function Resize(Optional RowSize As Object = Nothing, Optional ColumnSize As Object = Nothing) As Range
            Dim nr = If(Missing(RowSize), R2 - R1 + 1, CInt(RowSize)), nc = If(Missing(ColumnSize), C2 - C1 + 1, CInt(ColumnSize))
            If nr < 1 OrElse nc < 1 Then Throw Fail()
            Return New Range(Worksheet, R1, C1, R1 + nr - 1, C1 + nc - 1)
        End Function

        Public Property Value As Object
            Get
                Dim cell = Worksheet.GetCell(R1, C1, False)
                Return If(cell Is Nothing, Nothing, cell.Value)
            End Get
            Set(v As Object)
                Dim cell = Worksheet.GetCell(R1, C1, True)
                cell.Formula = Nothing
                cell.Value = If(TypeOf v Is String AndAlso CStr(v) = "", Nothing, v)
            End Set
        End Property

        Public Property Formula As Object
            Get
                Dim cell = Worksheet.GetCell(R1, C1, False)
                If cell Is Nothing Then Return ""
                If cell.Formula IsNot Nothing Then Return cell.Formula
                Return If(cell.Value Is Nothing, "", CStr(cell.Value))
            End Get
            Set(v As Object)
                Dim s = If(v Is Nothing, "", CStr(v))
                If s.StartsWith("=") Then
                    Worksheet.GetCell(R1, C1, True).Formula = s
                Else
                    ' Text that is not a formula is stored as the string given, whereas Excel
                    ' parses it, so "5" stays the string "5" here but becomes the number 5 in
                    ' Excel.
                    Value = s
                End If
            End Set
        End Property

        Public Property FormulaR1C1 As Object
            Get
                Return Formula
            End Get
            Set(v As Object)
                Formula = v
            End Set
        End Property

        Public ReadOnly Property Text As Object
            Get
                ' Text here is just the value passed through CStr, with no number format or column
                ' width applied, whereas Excel returns the displayed text, such as ### for a
                ' number too wide for its column.
                Dim v = Value
                Return If(v Is Nothing, "", CStr(v))
            End Get
        End Property

        Friend Function NonEmptyCount() As Integer
            Dim n = 0
            For Each kv In Worksheet.Store
                Dim r = CInt(kv.Key \ (MaxCol + 1)), c = CInt(kv.Key Mod (MaxCol + 1))
                If r >= R1 AndAlso r <= R2 AndAlso c >= C1 AndAlso c <= C2 AndAlso Not kv.Value.IsBlank Then n += 1
            Next
            Return n
        End Function

        Private Function ShiftsVertically(shift As Object, down As Integer, right As Integer) As Boolean
            If WholeRows Then Return True
            If WholeColumns Then Return False
            If Missing(shift) Then Return (R2 - R1) <= (C2 - C1)
            Dim s = CInt(shift)
            If s = down Then Return True
            If s = right Then Return False
            Throw Fail()
        End Function

        Public Function Insert(Optional Shift As Object = Nothing, Optional CopyOrigin As Object = Nothing) As Object
            ' Cells pushed past the last row or column are silently dropped, whereas Excel refuses
            ' an insert that would push non-empty cells off the sheet; formula text is never
            ' rewritten here, whereas Excel adjusts references to the moved cells.
            Dim r1 = Me.R1, c1 = Me.C1, r2 = Me.R2, c2 = Me.C2
            If ShiftsVertically(Shift, XlInsertShiftDirection.xlShiftDown, XlInsertShiftDirection.xlShiftToRight) Then
                Worksheet.Shift(Function(r, c) c >= c1 AndAlso c <= c2 AndAlso r >= r1, r2 - r1 + 1, 0)
            Else
                Worksheet.Shift(Function(r, c) r >= r1 AndAlso r <= r2 AndAlso c >= c1, 0, c2 - c1 + 1)
            End If
            Return True
        End Function

        Public Function Delete(Optional Shift As Object = Nothing) As Object
            Dim r1 = Me.R1, c1 = Me.C1, r2 = Me.R2, c2 = Me.C2
            ' Formulas are not rewritten here either, whereas Excel turns references to the
            ' deleted cells into #REF! and adjusts references to the moved ones.
            Dim inside = Function(r As Integer, c As Integer) r >= r1 AndAlso r <= r2 AndAlso c >= c1 AndAlso c <= c2
            Worksheet.Shift(inside, -MaxRow * 2, 0) ' drop the deleted cells off the sheet
            If ShiftsVertically(Shift, XlDeleteShiftDirection.xlShiftUp, XlDeleteShiftDirection.xlShiftToLeft) Then
                Worksheet.Shift(Function(r, c) c >= c1 AndAlso c <= c2 AndAlso r > r2, -(r2 - r1 + 1), 0)
            Else
                Worksheet.Shift(Function(r, c) r >= r1 AndAlso r <= r2 AndAlso c > c2, 0, -(c2 - c1 + 1))
            End If
            Return True
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Dim items As New List(Of Range)
            For i = 1 To Count
                items.Add(Item(i))
            Next
            Return items.GetEnumerator()
        End Function
    End Class

End Namespace
