' Pairs another ByteBlobBase with a private copy of a byte range, taken once in the constructor,
' and exposes both.
Namespace VSTO880
Friend NotInheritable Class ByteSourceWrapper : Inherits ByteBlobBase
    Private ReadOnly _inner As ByteBlobBase
    Private ReadOnly _data() As Byte
    Public Sub New(ByVal _out As ByteBlobBase,
                   ByVal buff() As Byte)
        Me.New(_out, buff, 0, buff.Length)
    End Sub
    Public Sub New(ByVal _out As ByteBlobBase,
                   ByVal buff() As Byte,
                   ByVal offset As Integer,
                   ByVal length As Integer)
        If _out Is Nothing Then
            Throw New ArgumentNullException(ResourceStrings.GetResourceString(-1402918307))
        End If
        If buff Is Nothing Then
            Throw New ArgumentNullException(ResourceStrings.GetResourceString(-1402918326))
        End If
        Me._inner = _out
        ' Copies length bytes starting at offset, so later changes to buff do not reach this
        ' object. A length of 0 gives an empty array.
        Me._data = New Byte(length - 1) {}
        Array.Copy(buff, offset, Me._data, 0, length)
    End Sub
    Public Function GetData() As Byte()
        ' Returns a new clone on each call, so callers cannot alter the stored bytes.
        Return CType(Me._data.Clone(), Byte())
    End Function
    Public Function GetInner() As ByteBlobBase
        Return Me._inner
    End Function
End Class
End Namespace
