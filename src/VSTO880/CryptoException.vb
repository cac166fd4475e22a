' Exception type over ErrorBase whose three constructors pass nothing, a message, or a message and
' an inner exception straight to the base.
Namespace VSTO880
Friend NotInheritable Class CryptoException : Inherits ErrorBase
    Public Sub New()
    End Sub
    Public Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub
    Public Sub New(ByVal message As String, ByVal innerException As System.Exception)
        MyBase.New(message, innerException)
    End Sub
End Class
End Namespace
