Namespace VSTO880
''' <summary>
''' The add-in's hidden string table is not part of the source and is not rebuilt; each id
''' stands for itself, so a label shows which control it belongs to.
''' </summary>
Friend NotInheritable Class ResourceStrings
    Private Sub New()
    End Sub
    Friend Shared Function GetResourceString(ByVal id As Integer) As String
        Return id.ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function
End Class
End Namespace
