' Defines the contract for a streaming byte transform. Subclasses supply initialization, the size
' queries, and the two core calls TransformBytes and TransformFinalBytes; this base builds the
' array-filling overloads on top of them. The shorter overloads forward to the five-argument
' TransformInto, so a subclass that overrides that one also changes them. TransformFinalInto first
' transforms the input into the caller's buffer and then appends whatever CopyPending flushes. The
' default CopyPending takes its bytes from DoFinal.
Namespace VSTO880
Friend MustInherit Class BlockTransformBase : Inherits ff
    Public MustOverride Sub Initialize(ByVal forEncryption As Boolean, ByVal parameters As ByteBlobBase)
    Public MustOverride Function GetOutputSize(ByVal length As Integer) As Integer
    Public MustOverride Function GetBlockAlignedSize(ByVal length As Integer) As Integer
    Public MustOverride Function TransformBytes(ByVal input() As Byte, ByVal inOff As Integer, ByVal length As Integer) As Byte()
    Public MustOverride Function TransformFinalBytes(ByVal input() As Byte, ByVal inOff As Integer, ByVal length As Integer) As Byte()

    ''' <summary>
    ''' Shared zero-length array for empty results, so nothing is allocated when no bytes are
    ''' produced.
    ''' </summary>
    Protected Shared ReadOnly EmptyBytes As Byte() = New Byte() {}

    Public Overridable Function TransformAll(ByVal input() As Byte) As Byte()
        Return TransformBytes(input, 0, input.Length)
    End Function
    Public Overridable Function TransformInto(ByVal input() As Byte, ByVal output() As Byte, ByVal outOff As Integer) As Integer
        Return TransformInto(input, 0, input.Length, output, outOff)
    End Function
    ''' <summary>
    ''' Writes the TransformBytes result at outOff and returns its length. A Nothing result counts
    ''' as zero bytes written. A result that would run past the end of output throws CodecException
    ''' before anything is copied.
    ''' </summary>
    Public Overridable Function TransformInto(ByVal input() As Byte, ByVal inOff As Integer, ByVal length As Integer, ByVal output() As Byte, ByVal outOff As Integer) As Integer
        Dim result() As Byte = TransformBytes(input, inOff, length)
        If result Is Nothing Then
            Return 0
        End If
        If outOff + result.Length > output.Length Then
            Throw New CodecException(ResourceStrings.GetResourceString(-1402917972))
        End If
        result.CopyTo(output, outOff)
        Return result.Length
    End Function
    Public Overridable Function TransformFinalAll(ByVal input() As Byte) As Byte()
        Return TransformFinalBytes(input, 0, input.Length)
    End Function
    ''' <summary>
    ''' Flushes the DoFinal bytes into output at outOff with the same bounds check and returns how
    ''' many were written.
    ''' </summary>
    Public Overridable Function CopyPending(ByVal output() As Byte, ByVal outOff As Integer) As Integer
        Dim pending() As Byte = DoFinal()
        If outOff + pending.Length > output.Length Then
            Throw New CodecException(ResourceStrings.GetResourceString(-1402917972))
        End If
        pending.CopyTo(output, outOff)
        Return pending.Length
    End Function
    Public Overridable Function TransformFinalInto(ByVal input() As Byte, ByVal output() As Byte, ByVal outOff As Integer) As Integer
        Return TransformFinalInto(input, 0, input.Length, output, outOff)
    End Function
    ''' <summary>
    ''' The pending bytes go right after the ones TransformInto wrote, and the count returned is the
    ''' total of both. For example, 32 transformed bytes at outOff 0 put the flushed tail at index
    ''' 32.
    ''' </summary>
    Public Overridable Function TransformFinalInto(ByVal input() As Byte, ByVal inOff As Integer, ByVal length As Integer, ByVal output() As Byte, ByVal outOff As Integer) As Integer
        Dim count As Integer = TransformInto(input, inOff, length, output, outOff)
        count += CopyPending(output, outOff + count)
        Return count
    End Function
End Class
End Namespace
