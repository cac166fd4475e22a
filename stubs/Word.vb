' Stands in for Word's object model (Microsoft.Office.Interop.Word) as a small in-memory document; only the members the add-in calls.
Imports System.Collections
Imports System.Collections.Generic
Imports System.Runtime.InteropServices

Namespace Microsoft.Office.Interop.Word

    Public Enum WdColorIndex
        wdAuto = 0
        wdBlack = 1
        wdBlue = 2
        wdTurquoise = 3
        wdBrightGreen = 4
        wdPink = 5
        wdRed = 6
        wdYellow = 7
        wdWhite = 8
        wdDarkBlue = 9
        wdTeal = 10
        wdGreen = 11
        wdViolet = 12
        wdDarkRed = 13
        wdDarkYellow = 14
        wdGray50 = 15
        wdGray25 = 16
    End Enum

    Public Enum WdInformation
        wdWithInTable = 12
        wdEndOfRangeRowNumber = 14
        wdEndOfRangeColumnNumber = 17
    End Enum

    Public Enum WdSelectionType
        wdSelectionIP = 1
        wdSelectionNormal = 2
    End Enum

    Public Enum WdUnits
        wdCharacter = 1
    End Enum

    Public Enum WdBookmarkSortBy
        wdSortByName = 0
        wdSortByLocation = 1
    End Enum

    Public Class Options
        Public Property DefaultHighlightColorIndex As WdColorIndex = WdColorIndex.wdYellow
    End Class

    Public Class Application
        Private _doc As Document
        Private ReadOnly _sel As Selection
        Private ReadOnly _opts As New Options()

        Public Sub New()
            _sel = New Selection(Me)
        End Sub

        Public Property ActiveDocument As Document
            Get
                Return _doc
            End Get
            Set(value As Document)
                ' Word's ActiveDocument is read-only; in this stub it can be set, which also
                ' attaches the document to this application and collapses the selection to
                ' position 0.
                _doc = value
                If value IsNot Nothing Then value.AttachTo(Me)
                _sel.SetRange(0, 0)
            End Set
        End Property

        Public ReadOnly Property Selection As Selection
            Get
                Return _sel
            End Get
        End Property

        Public ReadOnly Property Options As Options
            Get
                Return _opts
            End Get
        End Property

        ''' <summary>
        ''' A plain flag in this stub: nothing is redrawn or held back whatever its value, unlike
        ''' Word, where False stops screen updates until it is set back.
        ''' </summary>
        Public Property ScreenUpdating As Boolean = True

        Public ReadOnly Property Application As Application
            Get
                Return Me
            End Get
        End Property
    End Class

    Public Class ParagraphFormat
        Public Property OutlineLevel As Integer = 10
    End Class

    ''' <summary>A run of text ending in one mark: a top-level paragraph, or the text of a table cell.</summary>
    Public Class Paragraph
        Friend ReadOnly Doc As Document
        Friend LayoutStart As Integer
        Public Property Text As String = ""
        ''' <summary>
        ''' This stub keeps one highlight per paragraph or cell text, whereas Word highlights
        ''' character by character, so highlighting part of a paragraph here colours all of it.
        ''' </summary>
        Public Property HighlightColorIndex As WdColorIndex = WdColorIndex.wdAuto
        Public ReadOnly Property Format As New ParagraphFormat()

        Friend Sub New(doc As Document, text As String)
            Me.Doc = doc
            Me.Text = text
        End Sub

        Public ReadOnly Property Start As Integer
            Get
                Doc.Layout()
                Return LayoutStart
            End Get
        End Property

        Friend ReadOnly Property TextEnd As Integer
            Get
                Return Start + Len(Text)
            End Get
        End Property

        Public ReadOnly Property Range As Range
            Get
                Return New Range(Doc, Start, TextEnd + 1)
            End Get
        End Property
    End Class

    Public Class Cell
        Friend ReadOnly Table As Table
        Friend ReadOnly Para As Paragraph
        Friend ReadOnly Nested As New List(Of Table)()
        Friend LayoutEnd As Integer
        Public ReadOnly Property RowIndex As Integer
        Public ReadOnly Property ColumnIndex As Integer

        Friend Sub New(table As Table, row As Integer, col As Integer)
            Me.Table = table
            RowIndex = row
            ColumnIndex = col
            Para = New Paragraph(table.Doc, "")
        End Sub

        Public Property Text As String
            Get
                Return Para.Text
            End Get
            Set(value As String)
                Para.Text = If(value, "")
            End Set
        End Property

        Public Property HighlightColorIndex As WdColorIndex
            Get
                Return Para.HighlightColorIndex
            End Get
            Set(value As WdColorIndex)
                Para.HighlightColorIndex = value
            End Set
        End Property

        Public ReadOnly Property Start As Integer
            Get
                Return Para.Start
            End Get
        End Property

        Public ReadOnly Property [End] As Integer
            Get
                Table.Doc.Layout()
                Return LayoutEnd
            End Get
        End Property

        Public ReadOnly Property Range As Range
            Get
                Return New Range(Table.Doc, Me)
            End Get
        End Property

        Public ReadOnly Property Tables As Tables
            Get
                Return New Tables(Nested)
            End Get
        End Property

        ''' <summary>Builder: adds a nested table after the cell's text.</summary>
        Public Function AddTable(rows As Integer, columns As Integer) As Table
            Dim t As New Table(Table.Doc, rows, columns)
            Nested.Add(t)
            Return t
        End Function
    End Class

    Public Class Table
        Friend ReadOnly Doc As Document
        Friend ReadOnly Cells As Cell(,)
        Friend LayoutStart As Integer
        Friend LayoutEnd As Integer
        Public Property ID As String = ""

        Friend Sub New(doc As Document, rows As Integer, columns As Integer)
            If rows < 1 OrElse columns < 1 Then Throw New ArgumentException("A table needs at least one row and one column.")
            Me.Doc = doc
            ReDim Cells(rows - 1, columns - 1)
            For r = 0 To rows - 1
                For c = 0 To columns - 1
                    Cells(r, c) = New Cell(Me, r + 1, c + 1)
                Next
            Next
        End Sub

        Public ReadOnly Property RowCount As Integer
            Get
                Return Cells.GetLength(0)
            End Get
        End Property

        Public ReadOnly Property ColumnCount As Integer
            Get
                Return Cells.GetLength(1)
            End Get
        End Property

        Public Function Cell(Row As Integer, Column As Integer) As Cell
            If Row < 1 OrElse Row > RowCount OrElse Column < 1 OrElse Column > ColumnCount Then
                Throw New COMException("The requested member of the collection does not exist.", &H800A1735)
            End If
            Return Cells(Row - 1, Column - 1)
        End Function

        Public ReadOnly Property Range As Range
            Get
                Doc.Layout()
                Return New Range(Doc, LayoutStart, LayoutEnd)
            End Get
        End Property

        ''' <summary>1 for a top-level table, 2 for a table nested in one of its cells, and so on.</summary>
        Public ReadOnly Property NestingLevel As Integer
            Get
                Return Doc.CellChain(Range.Start).FindIndex(Function(c) c.Table Is Me) + 1
            End Get
        End Property

        ''' <summary>Tables nested directly inside this table's cells, in document order.</summary>
        Public ReadOnly Property Tables As Tables
            Get
                Dim list As New List(Of Table)()
                For Each c In AllCells()
                    list.AddRange(c.Nested)
                Next
                Return New Tables(list)
            End Get
        End Property

        Friend Iterator Function AllCells() As IEnumerable(Of Cell)
            For r = 0 To RowCount - 1
                For c = 0 To ColumnCount - 1
                    Yield Cells(r, c)
                Next
            Next
        End Function
    End Class

    Public Class Tables
        Implements IEnumerable
        Private ReadOnly _items As List(Of Table)

        Friend Sub New(items As IEnumerable(Of Table))
            _items = New List(Of Table)(items)
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return _items.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(Index As Integer) As Table
            Get
                If Index < 1 OrElse Index > _items.Count Then Throw New COMException("The requested member of the collection does not exist.", &H800A1735)
                Return _items(Index - 1)
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _items.GetEnumerator()
        End Function
    End Class

    Public Class Document
        Friend ReadOnly Blocks As New List(Of Object)() ' Paragraph or Table, in order
        Friend ReadOnly BookmarkList As New List(Of Bookmark)()
        Private _app As Application
        Private ReadOnly _bookmarks As Bookmarks
        Private _length As Integer

        Public Sub New()
            _bookmarks = New Bookmarks(Me)
        End Sub

        Friend Sub AttachTo(app As Application)
            _app = app
        End Sub

        ''' <summary>The application showing this document (one is made on demand for a standalone document).</summary>
        Public ReadOnly Property Application As Application
            Get
                If _app Is Nothing Then
                    Dim a As New Application()
                    a.ActiveDocument = Me
                End If
                Return _app
            End Get
        End Property

        Public Function AddParagraph(text As String, Optional outlineLevel As Integer = 10) As Paragraph
            Dim p As New Paragraph(Me, If(text, ""))
            p.Format.OutlineLevel = outlineLevel
            Blocks.Add(p)
            Return p
        End Function

        Public Function AddTable(rows As Integer, columns As Integer) As Table
            Dim t As New Table(Me, rows, columns)
            Blocks.Add(t)
            Return t
        End Function

        Public ReadOnly Property Tables As Tables
            Get
                Return New Tables(TopTables())
            End Get
        End Property

        Public ReadOnly Property Bookmarks As Bookmarks
            Get
                Return _bookmarks
            End Get
        End Property

        ''' <summary>
        ''' This is a zero-based List in this stub, so Paragraphs(1) is the second paragraph, while
        ''' Word's Paragraphs collection is one-based; cell texts are included, in document order.
        ''' </summary>
        Public ReadOnly Property Paragraphs As List(Of Paragraph)
            Get
                Return AllParagraphs()
            End Get
        End Property

        Public ReadOnly Property Content As Range
            Get
                Return Range()
            End Get
        End Property

        Public Function Range(Optional Start As Object = Nothing, Optional [End] As Object = Nothing) As Range
            Dim s = If(Start Is Nothing, 0, CInt(Start))
            Dim e = If([End] Is Nothing, Length, CInt([End]))
            Return New Range(Me, s, e)
        End Function

        Friend ReadOnly Property Length As Integer
            Get
                Layout()
                Return _length
            End Get
        End Property

        ' ---- layout: character offsets recomputed from the structure ----
        Friend Sub Layout()
            Dim pos = 0
            For Each b In Blocks
                LayoutBlock(b, pos)
            Next
            ' With no blocks the length is 0, whereas a Word document always holds at least its
            ' final paragraph mark.
            _length = pos
        End Sub

        Private Shared Sub LayoutBlock(b As Object, ByRef pos As Integer)
            Dim p = TryCast(b, Paragraph)
            If p IsNot Nothing Then
                p.LayoutStart = pos
                pos += Len(p.Text) + 1
                Return
            End If
            Dim t = DirectCast(b, Table)
            t.LayoutStart = pos
            For r = 0 To t.RowCount - 1
                For c = 0 To t.ColumnCount - 1
                    Dim cell = t.Cells(r, c)
                    cell.Para.LayoutStart = pos
                    pos += Len(cell.Para.Text)
                    For Each n In cell.Nested
                        LayoutBlock(n, pos)
                    Next
                    pos += 1 ' end-of-cell mark
                    cell.LayoutEnd = pos
                Next
                pos += 1 ' end-of-row mark
            Next
            t.LayoutEnd = pos
        End Sub

        ''' <summary>Text aligned with positions: Chr(7) stands for each end-of-cell / end-of-row mark.</summary>
        Friend Function FlatText() As String
            Dim sb As New System.Text.StringBuilder()
            For Each b In Blocks
                Flatten(b, sb)
            Next
            Return sb.ToString()
        End Function

        Private Shared Sub Flatten(b As Object, sb As System.Text.StringBuilder)
            Dim p = TryCast(b, Paragraph)
            If p IsNot Nothing Then
                sb.Append(p.Text).Append(vbCr)
                Return
            End If
            Dim t = DirectCast(b, Table)
            For r = 0 To t.RowCount - 1
                For c = 0 To t.ColumnCount - 1
                    sb.Append(t.Cells(r, c).Para.Text)
                    For Each n In t.Cells(r, c).Nested
                        Flatten(n, sb)
                    Next
                    sb.Append(ChrW(7))
                Next
                sb.Append(ChrW(7))
            Next
        End Sub

        Friend Function TopTables() As List(Of Table)
            Dim list As New List(Of Table)()
            For Each b In Blocks
                If TypeOf b Is Table Then list.Add(DirectCast(b, Table))
            Next
            Return list
        End Function

        ''' <summary>Cells containing pos, outermost first.</summary>
        Friend Function CellChain(pos As Integer) As List(Of Cell)
            Layout()
            Dim chain As New List(Of Cell)()
            Dim tables As IEnumerable(Of Table) = TopTables()
            Do
                Dim found As Cell = Nothing
                For Each t In tables
                    If pos >= t.LayoutStart AndAlso pos < t.LayoutEnd Then
                        For Each c In t.AllCells()
                            If pos >= c.Para.LayoutStart AndAlso pos < c.LayoutEnd Then found = c : Exit For
                        Next
                        Exit For
                    End If
                Next
                If found Is Nothing Then Return chain
                chain.Add(found)
                tables = found.Nested
            Loop
        End Function

        Friend Function InnermostCell(pos As Integer) As Cell
            Dim chain = CellChain(pos)
            Return If(chain.Count = 0, Nothing, chain(chain.Count - 1))
        End Function

        ''' <summary>Every paragraph, top-level and in cells, in document order.</summary>
        Friend Function AllParagraphs() As List(Of Paragraph)
            Dim list As New List(Of Paragraph)()
            For Each b In Blocks
                CollectParas(b, list)
            Next
            Return list
        End Function

        Private Shared Sub CollectParas(b As Object, list As List(Of Paragraph))
            If TypeOf b Is Paragraph Then list.Add(DirectCast(b, Paragraph)) : Return
            For Each c In DirectCast(b, Table).AllCells()
                list.Add(c.Para)
                For Each n In c.Nested
                    CollectParas(n, list)
                Next
            Next
        End Sub

        ''' <summary>The paragraph (or cell text) whose text a cursor at pos edits; Nothing between texts.</summary>
        Friend Function TextHostAt(pos As Integer) As Paragraph
            For Each p In AllParagraphs()
                If pos >= p.Start AndAlso pos <= p.TextEnd Then Return p
            Next
            Return Nothing
        End Function

        Friend Function Information(start As Integer, [end] As Integer, type As WdInformation) As Object
            Select Case type
                Case WdInformation.wdWithInTable
                    Return InnermostCell(start) IsNot Nothing
                Case WdInformation.wdEndOfRangeRowNumber, WdInformation.wdEndOfRangeColumnNumber
                    Dim c = InnermostCell(If([end] > start, [end] - 1, [end]))
                    If c Is Nothing Then Return -1
                    Return If(type = WdInformation.wdEndOfRangeRowNumber, c.RowIndex, c.ColumnIndex)
            End Select
            ' Only the three WdInformation values above are answered in this stub and any other
            ' type throws, while Word answers them.
            Throw New NotSupportedException("Information(" & type.ToString() & ") is not modelled.")
        End Function

        ''' <summary>Deletes the text between start and end inside the text host at start; returns False if there is none.</summary>
        Friend Function DeleteText(start As Integer, [end] As Integer) As Boolean
            Dim p = TextHostAt(start)
            If p Is Nothing Then Return False
            Dim s = start - p.Start
            Dim e = Math.Min([end], p.TextEnd) - p.Start
            If e <= s Then Return False
            p.Text = p.Text.Remove(s, e - s)
            Return True
        End Function
    End Class

    Public Class Range
        Private ReadOnly _doc As Document
        Private _cell As Cell ' set while this range is exactly a cell's range
        Private _start As Integer
        Private _end As Integer

        Friend Sub New(doc As Document, start As Integer, [end] As Integer)
            _doc = doc
            _start = Math.Max(0, Math.Min(start, [end]))
            _end = Math.Max(start, [end])
        End Sub

        Friend Sub New(doc As Document, cell As Cell)
            _doc = doc
            _cell = cell
        End Sub

        Public Property Start As Integer
            Get
                Return If(_cell IsNot Nothing, _cell.Start, _start)
            End Get
            Set(value As Integer)
                ' Word moves End up to meet a new Start that lies beyond it; this stub stores the
                ' value as given, so Start can pass End. A cell-bound range is first fixed to the
                ' cell's current span.
                Freeze() : _start = value
            End Set
        End Property

        Public Property [End] As Integer
            Get
                Return If(_cell IsNot Nothing, _cell.End, _end)
            End Get
            Set(value As Integer)
                ' Likewise End may be set below Start here, where Word would move Start down with
                ' it.
                Freeze() : _end = value
            End Set
        End Property

        Private Sub Freeze()
            If _cell Is Nothing Then Return
            _start = _cell.Start : _end = _cell.End : _cell = Nothing
        End Sub

        Public ReadOnly Property Document As Document
            Get
                Return _doc
            End Get
        End Property

        Public Property Text As String
            Get
                If _cell IsNot Nothing Then Return _cell.Text & vbCr & ChrW(7)
                Dim flat = _doc.FlatText()
                Dim s = Math.Min(Start, flat.Length), e = Math.Min([End], flat.Length)
                Return flat.Substring(s, Math.Max(0, e - s)).Replace(ChrW(7), vbCr & ChrW(7))
            End Get
            Set(value As String)
                value = If(value, "")
                If _cell IsNot Nothing Then _cell.Text = value : Return
                Dim p = _doc.TextHostAt(Start)
                If p Is Nothing Then Throw New COMException("This range cannot hold text.")
                Dim s = Start - p.Start
                Dim e = Math.Min(Math.Max([End], Start), p.TextEnd) - p.Start
                ' Only the text host at Start changes: the span is cut off at that text's end, and
                ' a vbCr in the value adds no paragraph. Word replaces the whole span and splits
                ' paragraphs at each mark.
                p.Text = p.Text.Substring(0, s) & value & p.Text.Substring(e)
                _end = Start + Len(value)
            End Set
        End Property

        ''' <summary>Top-level tables this span reaches (for a collapsed range: the table containing it).</summary>
        Public ReadOnly Property Tables As Tables
            Get
                _doc.Layout()
                Dim s = Start, e = [End]
                Dim list As New List(Of Table)()
                For Each t In _doc.TopTables()
                    If (s >= t.LayoutStart AndAlso s < t.LayoutEnd) OrElse (t.LayoutStart < e AndAlso t.LayoutEnd > s) Then list.Add(t)
                Next
                Return New Tables(list)
            End Get
        End Property

        Public Function Information(Type As WdInformation) As Object
            Return _doc.Information(Start, [End], Type)
        End Function

        ''' <summary>A cell range reads/writes its cell; otherwise every text the span touches (9999999 if mixed).</summary>
        Public Property HighlightColorIndex As WdColorIndex
            Get
                If _cell IsNot Nothing Then Return _cell.HighlightColorIndex
                Dim result As WdColorIndex? = Nothing
                For Each p In Touched()
                    If result.HasValue AndAlso result.Value <> p.HighlightColorIndex Then Return CType(9999999, WdColorIndex)
                    result = p.HighlightColorIndex
                Next
                Return If(result, WdColorIndex.wdAuto)
            End Get
            Set(value As WdColorIndex)
                If _cell IsNot Nothing Then _cell.HighlightColorIndex = value : Return
                For Each p In Touched()
                    p.HighlightColorIndex = value
                Next
            End Set
        End Property

        ''' <summary>Paragraphs (incl. cell texts) this span touches; for a collapsed range the one it is in.</summary>
        Friend Function Touched() As List(Of Paragraph)
            Dim s = Start, e = [End]
            Dim list As New List(Of Paragraph)()
            For Each p In _doc.AllParagraphs()
                If (s >= p.Start AndAlso s <= p.TextEnd) OrElse (p.Start < e AndAlso p.TextEnd + 1 > s AndAlso e > s) Then list.Add(p)
            Next
            Return list
        End Function

        Public Sub [Select]()
            _doc.Application.Selection.SetRange(Start, [End])
        End Sub
    End Class

    Public Class Selection
        Private ReadOnly _app As Application
        Public Property Start As Integer
        Public Property [End] As Integer

        Friend Sub New(app As Application)
            _app = app
        End Sub

        Private ReadOnly Property Doc As Document
            Get
                If _app.ActiveDocument Is Nothing Then Throw New COMException("This command is not available because no document is open.")
                Return _app.ActiveDocument
            End Get
        End Property

        Public Sub SetRange(Start As Integer, [End] As Integer)
            Me.Start = Math.Min(Start, [End])
            Me.End = Math.Max(Start, [End])
        End Sub

        Public ReadOnly Property Range As Range
            Get
                Return New Range(Doc, Start, [End])
            End Get
        End Property

        Public ReadOnly Property Type As WdSelectionType
            Get
                Return If(Start = [End], WdSelectionType.wdSelectionIP, WdSelectionType.wdSelectionNormal)
            End Get
        End Property

        Public Function Information(Type As WdInformation) As Object
            Return Doc.Information(Start, [End], Type)
        End Function

        ''' <summary>Tables(1) is the innermost table at the selection start, then its enclosing tables.</summary>
        Public ReadOnly Property Tables As Tables
            Get
                Dim chain = Doc.CellChain(Start)
                Dim list As New List(Of Table)()
                For i = chain.Count - 1 To 0 Step -1
                    list.Add(chain(i).Table)
                Next
                Return New Tables(list)
            End Get
        End Property

        Public Sub Collapse(Optional Direction As Object = 1)
            If CInt(Direction) = 0 Then Start = [End] Else [End] = Start
        End Sub

        ''' <summary>
        ''' Unit is ignored and every step is one character in this stub, whereas Word moves by the
        ''' unit given, such as a word or a cell.
        ''' </summary>
        Public Function MoveRight(Optional Unit As Object = 1, Optional Count As Object = 1) As Integer
            Dim n = CInt(Count), moved = 0
            If n <= 0 Then Return 0
            If Start <> [End] Then
                Start = [End] : moved = 1 : n -= 1
            End If
            Dim limit = Doc.Length
            While n > 0 AndAlso [End] < limit
                Start += 1 : [End] = Start : moved += 1 : n -= 1
            End While
            Return moved
        End Function

        Public Sub TypeBackspace()
            If Start <> [End] Then
                Doc.DeleteText(Start, [End])
                [End] = Start
            ElseIf Start > 0 Then
                Dim p = Doc.TextHostAt(Start)
                ' At the start of a text nothing happens here, whereas Word's Backspace at the
                ' start of a top-level paragraph joins it to the one before.
                If p IsNot Nothing AndAlso Start > p.Start Then
                    Doc.DeleteText(Start - 1, Start)
                    Start -= 1 : [End] = Start
                End If
            End If
        End Sub

        Public Sub TypeText(Text As String)
            ' A non-empty selection is always replaced in this stub. Word replaces it only while
            ' Options.ReplaceSelection is True, and a vbCr typed in Word starts a new paragraph,
            ' which here stays a plain character.
            If Start <> [End] Then
                Doc.DeleteText(Start, [End])
                [End] = Start
            End If
            Dim p = Doc.TextHostAt(Start)
            If p Is Nothing Then Throw New COMException("Text cannot be typed here.")
            p.Text = p.Text.Insert(Start - p.Start, If(Text, ""))
            Start += Len(Text) : [End] = Start
        End Sub

        Public ReadOnly Property Paragraphs As List(Of Paragraph)
            Get
                Return Range.Touched()
            End Get
        End Property

        Public ReadOnly Property Bookmarks As Bookmarks
            Get
                Return New Bookmarks(Doc, Start, [End])
            End Get
        End Property
    End Class

    Public Class Bookmark
        Private ReadOnly _doc As Document
        Public ReadOnly Property Name As String
        ''' <summary>
        ''' These are fixed offsets: inserting or deleting text before or inside a bookmark does not
        ''' shift it in this stub, while Word's bookmarks move with the text they mark.
        ''' </summary>
        Friend Start As Integer
        Friend [End] As Integer

        Friend Sub New(doc As Document, name As String, start As Integer, [end] As Integer)
            _doc = doc : Me.Name = name : Me.Start = start : Me.End = [end]
        End Sub

        Public ReadOnly Property Range As Range
            Get
                Return New Range(_doc, Start, [End])
            End Get
        End Property

        Public Sub [Select]()
            _doc.Application.Selection.SetRange(Start, [End])
        End Sub

        Public Sub Delete()
            _doc.BookmarkList.Remove(Me)
        End Sub
    End Class

    ''' <summary>A document's bookmarks, or (from Selection.Bookmarks) those lying inside a span.</summary>
    Public Class Bookmarks
        Implements IEnumerable
        Private ReadOnly _doc As Document
        Private ReadOnly _filtered As Boolean
        Private ReadOnly _fs As Integer, _fe As Integer
        Private _showHidden As Boolean
        Private _sorting As WdBookmarkSortBy = WdBookmarkSortBy.wdSortByName

        Friend Sub New(doc As Document)
            _doc = doc
        End Sub

        Friend Sub New(doc As Document, start As Integer, [end] As Integer)
            _doc = doc : _filtered = True : _fs = start : _fe = [end]
        End Sub

        Public Property ShowHidden As Boolean
            Get
                Return If(_filtered, _doc.Bookmarks.ShowHidden, _showHidden)
            End Get
            Set(value As Boolean)
                If _filtered Then _doc.Bookmarks.ShowHidden = value Else _showHidden = value
            End Set
        End Property

        Public Property DefaultSorting As WdBookmarkSortBy
            Get
                Return If(_filtered, _doc.Bookmarks.DefaultSorting, _sorting)
            End Get
            Set(value As WdBookmarkSortBy)
                If _filtered Then _doc.Bookmarks.DefaultSorting = value Else _sorting = value
            End Set
        End Property

        Private Function Visible() As List(Of Bookmark)
            Dim list As New List(Of Bookmark)()
            For Each b In _doc.BookmarkList
                If b.Name.StartsWith("_") AndAlso Not ShowHidden Then Continue For
                If _filtered AndAlso (b.Start < _fs OrElse b.End > _fe) Then Continue For
                list.Add(b)
            Next
            If DefaultSorting = WdBookmarkSortBy.wdSortByLocation Then
                list.Sort(Function(a, b) If(a.Start <> b.Start, a.Start.CompareTo(b.Start), String.Compare(a.Name, b.Name, StringComparison.InvariantCultureIgnoreCase)))
            Else
                list.Sort(Function(a, b) String.Compare(a.Name, b.Name, StringComparison.InvariantCultureIgnoreCase))
            End If
            Return list
        End Function

        Public ReadOnly Property Count As Integer
            Get
                Return Visible().Count
            End Get
        End Property

        Default Public ReadOnly Property Item(Index As Object) As Bookmark
            Get
                Dim list = Visible()
                If TypeOf Index Is String Then
                    For Each b In _doc.BookmarkList
                        If String.Equals(b.Name, CStr(Index), StringComparison.OrdinalIgnoreCase) Then Return b
                    Next
                ElseIf CInt(Index) >= 1 AndAlso CInt(Index) <= list.Count Then
                    Return list(CInt(Index) - 1)
                End If
                Throw New COMException("The requested member of the collection does not exist.", &H800A1735)
            End Get
        End Property

        Public Function Exists(Name As String) As Boolean
            For Each b In _doc.BookmarkList
                If String.Equals(b.Name, Name, StringComparison.OrdinalIgnoreCase) Then Return True
            Next
            Return False
        End Function

        Public Function Add(Name As String, Optional Range As Object = Nothing) As Bookmark
            If Not IsValidName(Name) Then Throw New COMException("Bad bookmark name.")
            Dim r As Range = If(Range Is Nothing, _doc.Application.Selection.Range, DirectCast(Range, Range))
            _doc.BookmarkList.RemoveAll(Function(b) String.Equals(b.Name, Name, StringComparison.OrdinalIgnoreCase))
            Dim bm As New Bookmark(_doc, Name, r.Start, r.End)
            _doc.BookmarkList.Add(bm)
            Return bm
        End Function

        Private Shared Function IsValidName(name As String) As Boolean
            If String.IsNullOrEmpty(name) OrElse name.Length > 40 Then Return False
            If Not (Char.IsLetter(name(0)) OrElse name(0) = "_"c) Then Return False
            For Each ch In name
                If Not (Char.IsLetterOrDigit(ch) OrElse ch = "_"c) Then Return False
            Next
            Return True
        End Function

        ''' <summary>Walks the live collection by position, so deleting inside the loop moves the next one into the place just visited.</summary>
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return ByPosition().GetEnumerator()
        End Function

        Private Iterator Function ByPosition() As IEnumerable(Of Bookmark)
            Dim i = 1
            While i <= Count
                Yield Item(i)
                i += 1
            End While
        End Function
    End Class

End Namespace
