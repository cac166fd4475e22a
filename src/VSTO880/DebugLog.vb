' Empty logging hook; Conditional("DEBUG") removes calls to Write unless DEBUG is defined.
Namespace VSTO880
Friend NotInheritable Class DebugLog
    <System.Diagnostics.Conditional("DEBUG")>
    Public Shared Sub Write(ByVal message As String)
    End Sub
End Class
End Namespace
