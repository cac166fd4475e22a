Namespace VSTO880
''' <summary>What the index-sheet commands cache for the others, and the running Excel's workbook.</summary>
Friend Module OfficeObjects
    ''' <summary>The index sheet (or its range) found by the index-sheet commands.</summary>
    Friend IndexSheet As Object
    ''' <summary>The result of the workbook's getline macro: row 1 keys or labels, row 2 patterns or sheet names.</summary>
    Friend IndexTable As Object

    Friend ReadOnly Property ActiveWorkbook As Microsoft.Office.Interop.Excel.Workbook
        Get
            Return CType(GetObject(, "Excel.Application"), Microsoft.Office.Interop.Excel.Application).ActiveWorkbook
        End Get
    End Property
End Module
End Namespace
