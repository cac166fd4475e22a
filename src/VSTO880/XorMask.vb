' XORs the bytes of an Integer or Long into a byte array in place, least significant byte first.
Namespace VSTO880
Friend NotInheritable Class XorMask
    Private Sub New()
    End Sub
    Public Shared Sub XorInt(ByVal buf() As Byte, ByVal offset As Integer, ByVal val As Integer)
        Dim i As Integer = 0
        ' Four bytes are changed from offset onward, so buf must hold offset + 4 bytes. For
        ' example, val &H11223344 XORs &H44, &H33, &H22 and &H11 in that order. Masking with &HFF
        ' keeps only the low byte, so the sign bits that the shift brings in do not matter.
        Do While i < 32 \ 8
            buf(offset) = buf(offset) Xor CByte((val >> (i * 8)) And &HFF)
            i += 1
            offset += 1
        Loop
        Return
    End Sub
    Public Shared Sub XorIntBounded(ByVal buf() As Byte, ByVal offset As Integer, ByVal val As Integer)
        Dim i As Integer = 0
        Do While i < 32 \ 8
            ' Stops at the end of buf instead of indexing past it. With 6 bytes and offset 4, only
            ' the low two bytes of val are applied.
            If offset >= buf.Length Then
                Exit Do
            End If
            buf(offset) = buf(offset) Xor CByte((val >> (i * 8)) And &HFF)
            i += 1
            offset += 1
        Loop
        Return
    End Sub
    ''' <summary>
    ''' Same pattern over eight bytes, so buf must hold offset + 8 bytes.
    ''' </summary>
    Public Shared Sub XorLong(ByVal buf() As Byte, ByVal offset As Integer, ByVal val As Long)
        Dim i As Integer = 0
        Do While i < 64 \ 8
            buf(offset) = buf(offset) Xor CByte((val >> (i * 8)) And &HFFL)
            i += 1
            offset += 1
        Loop
        Return
    End Sub
End Class
End Namespace
