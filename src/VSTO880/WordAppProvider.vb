Namespace VSTO880
''' <summary>The add-in's globals: set by ThisAddIn's constructor and Initialize.</summary>
Friend NotInheritable Class WordAppProvider
    Private Sub New()
    End Sub
    Friend Shared Factory As Microsoft.Office.Tools.Word.ApplicationFactory
    Friend Shared ThisAddIn As WordAddIn1.ThisAddIn
End Class
End Namespace
