' Each of the three shared functions puts its single argument into a one-element Object array and
' passes it, with a.fn() and an empty string, to a.fm().azf. It then applies DirectCast to the
' reply as Long or String, which throws InvalidCastException if the reply has another type.
Namespace VSTO880
Friend NotInheritable Class InvokeHelper
    Private Shared ReadOnly _alphabet() As Char

    Shared Sub New()
        _alphabet = ResourceStrings.GetResourceString(-1402918862).ToCharArray()
    End Sub

    Friend Shared Function ParseLong(ByVal text As String) As Long
        Dim args(0) As Object
        args(0) = text
        Return DirectCast(a.fm().azf(a.fn(), "", args), Long)
    End Function

    Friend Shared Function FormatUnsigned(ByVal value As ULong) As String
        Dim args(0) As Object
        args(0) = value
        Return DirectCast(a.fm().azf(a.fn(), "", args), String)
    End Function

    Private Shared Function ConvertText(ByVal text As String) As String
        Dim args(0) As Object
        args(0) = text
        Return DirectCast(a.fm().azf(a.fn(), "", args), String)
    End Function
End Class
End Namespace
