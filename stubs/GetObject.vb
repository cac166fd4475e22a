' Stand-in for Microsoft.VisualBasic.Interaction.GetObject when asked for a running Excel
' ("Excel.Application"). Excel cannot run on Linux and Mono's GetObject always fails with
' "Cannot create ActiveX component.", so this global-namespace module (found before project
' imports such as Microsoft.VisualBasic) returns the running in-memory Excel stand-in
' (Microsoft.Office.Interop.Excel.Application in Excel.vb) and hands everything else on.
Public Module RunningObjects

    Public Function GetObject(Optional PathName As String = Nothing, Optional [Class] As String = Nothing) As Object
        If String.IsNullOrEmpty(PathName) AndAlso [Class] IsNot Nothing AndAlso
           String.Equals([Class], "Excel.Application", StringComparison.OrdinalIgnoreCase) Then
            Dim running = Microsoft.Office.Interop.Excel.Application.Running
            If running Is Nothing Then Throw New Exception("Cannot create ActiveX component.")
            Return running
        End If
        Return Microsoft.VisualBasic.Interaction.GetObject(PathName, [Class])
    End Function

End Module
