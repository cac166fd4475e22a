' Compares two Integer arrays by value. The same reference, or two Nothing arrays, count as equal;
' a single Nothing does not. Otherwise the lengths, then each element in order, must match, so two
' empty arrays are equal.
Namespace VSTO880
Friend NotInheritable Class IntArrayComparer
    Private Sub New()
    End Sub
    Public Shared Function AreEqual(ByVal array0() As Integer, ByVal array1() As Integer) As Boolean
        If array0 Is array1 Then
            Return True
        End If
        If array0 Is Nothing OrElse array1 Is Nothing Then
            Return False
        End If
        If array0.Length <> array1.Length Then
            Return False
        End If
        Dim i As Integer = 0
        Do While i < array0.Length
            If array0(i) <> array1(i) Then
                Return False
            End If
            i += 1
        Loop
        Return True
    End Function
End Class
End Namespace
