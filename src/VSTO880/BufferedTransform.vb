' Adapts a BlockCipher, which works on whole blocks, to input of any length by keeping the bytes
' that do not yet fill a block in a one-block buffer. TransformInto processes every full block it
' can and leaves fewer than one block buffered. CopyPending later pushes that remainder through
' the cipher, provided the cipher accepts a partial block. Initialize must run before data is fed
' in. DoFinal and the final-transform calls end a message and reset both the buffer and the cipher
' for reuse.
Namespace VSTO880
Friend Class BufferedTransform : Inherits BlockTransformBase
    ''' <summary>
    ''' Holds input not yet handed to the cipher, and only its first _bufferCount bytes are
    ''' meaningful. After TransformInto returns, the count is always below the buffer length.
    ''' </summary>
    Friend _buffer() As Byte
    Friend _bufferCount As Integer
    Friend _isEncrypting As Boolean
    Friend _transform As BlockCipher

    Protected Sub New()
    End Sub

    Public Sub New(ByVal cipher As BlockCipher)
        If cipher Is Nothing Then
            Throw New ArgumentNullException(ResourceStrings.GetResourceString(-1402918747))
        End If
        _transform = cipher
        ' The buffer is exactly one cipher block long, so its Length serves as the block size in
        ' the size calculations below.
        _buffer = New Byte(cipher.GetBlockSize() - 1) {}
        _bufferCount = 0
    End Sub

    Public Overrides Function AlgorithmName() As String
        Return _transform.AlgorithmName()
    End Function

    Public Overrides Sub Initialize(ByVal forEncryption As Boolean, ByVal parameters As ByteBlobBase)
        _isEncrypting = forEncryption
        ' Reset runs before the cipher's Init so that bytes buffered from an earlier message are
        ' discarded and the cipher starts from its reset state.
        Reset()
        _transform.Init(forEncryption, parameters)
    End Sub

    Public Overrides Function GetBlockSize() As Integer
        Return _transform.GetBlockSize()
    End Function

    ''' <summary>
    ''' Rounds the buffered plus new byte count down to a whole number of blocks, which is exactly
    ''' what TransformInto will emit. With 16-byte blocks, 5 buffered and 30 new bytes give 35;
    ''' dropping the 3 left over gives 32.
    ''' </summary>
    Public Overrides Function GetBlockAlignedSize(ByVal length As Integer) As Integer
        Dim total As Integer = length + _bufferCount
        Dim leftOver As Integer = total Mod _buffer.Length
        Return total - leftOver
    End Function

    ''' <summary>
    ''' Counts every buffered and new byte with nothing added for padding, because CopyPending emits
    ''' at most the buffered count.
    ''' </summary>
    Public Overrides Function GetOutputSize(ByVal length As Integer) As Integer
        Return length + _bufferCount
    End Function

    Public Overrides Function TransformBytes(ByVal input() As Byte, ByVal inOff As Integer, ByVal length As Integer) As Byte()
        If input Is Nothing Then
            Throw New ArgumentNullException(ResourceStrings.GetResourceString(-1402918826))
        End If
        ' Zero or negative input returns Nothing rather than an empty array and leaves the buffer
        ' as it was.
        If length < 1 Then
            Return Nothing
        End If
        Dim outLength As Integer = GetBlockAlignedSize(length)
        ' When the input only tops up the buffer without completing a block, no output array is
        ' allocated. TransformInto then writes nothing, so the Nothing array is never indexed.
        Dim output() As Byte = If(outLength > 0, New Byte(outLength - 1) {}, Nothing)
        Dim count As Integer = TransformInto(input, inOff, length, output, 0)
        If outLength > 0 AndAlso count < outLength Then
            Dim trimmed(count - 1) As Byte
            Array.Copy(output, 0, trimmed, 0, count)
            output = trimmed
        End If
        Return output
    End Function

    Public Overrides Function TransformInto(ByVal input() As Byte, ByVal inOff As Integer, ByVal length As Integer, ByVal output() As Byte, ByVal outOff As Integer) As Integer
        If length < 1 Then
            If length < 0 Then
                Throw New ArgumentException(ResourceStrings.GetResourceString(-1402918141))
            End If
            Return 0
        End If
        Dim blockSize As Integer = GetBlockSize()
        Dim outLength As Integer = GetBlockAlignedSize(length)
        ' The room check covers the whole aligned output before anything else happens. A buffer
        ' that is too small therefore throws before any input byte is consumed, and the buffered
        ' state is left unchanged.
        If outLength > 0 AndAlso outOff + outLength > output.Length Then
            Throw New CodecException(ResourceStrings.GetResourceString(-1402917972))
        End If
        Dim resultLength As Integer = 0
        Dim gapLength As Integer = _buffer.Length - _bufferCount
        ' With more input than the buffer can take, the buffer is topped up and processed first,
        ' and then whole blocks are processed straight from input. Trace with 16-byte blocks, 5
        ' buffered and 30 new bytes: 11 bytes complete the buffer (16 out), one block goes out
        ' directly (32 out), and the last 3 bytes are buffered.
        If length > gapLength Then
            Array.Copy(input, inOff, _buffer, _bufferCount, gapLength)
            resultLength += _transform.ProcessBlock(_buffer, 0, output, outOff)
            _bufferCount = 0
            length -= gapLength
            inOff += gapLength
            ' The test is strictly greater, so a final exact block is not processed here. It is
            ' copied into the buffer below and processed there instead.
            Do While length > _buffer.Length
                resultLength += _transform.ProcessBlock(input, inOff, output, outOff + resultLength)
                length -= blockSize
                inOff += blockSize
            Loop
        End If
        Array.Copy(input, inOff, _buffer, _bufferCount, length)
        _bufferCount += length
        ' A buffer that fills exactly is processed at once, which keeps _bufferCount below the
        ' block size between calls.
        If _bufferCount = _buffer.Length Then
            resultLength += _transform.ProcessBlock(_buffer, 0, output, outOff + resultLength)
            _bufferCount = 0
        End If
        Return resultLength
    End Function

    Public Overrides Function DoFinal() As Byte()
        Dim output() As Byte = EmptyBytes
        Dim length As Integer = GetOutputSize(0)
        ' GetOutputSize(0) is just the buffered count. With nothing buffered, the state is reset
        ' and the shared empty array is returned; otherwise CopyPending flushes the buffer and
        ' resets.
        If length > 0 Then
            output = New Byte(length - 1) {}
            Dim count As Integer = CopyPending(output, 0)
            If count < output.Length Then
                Dim trimmed(count - 1) As Byte
                Array.Copy(output, 0, trimmed, 0, count)
                output = trimmed
            End If
        Else
            Reset()
        End If
        Return output
    End Function

    Public Overrides Function TransformFinalBytes(ByVal input() As Byte, ByVal inOff As Integer, ByVal length As Integer) As Byte()
        If input Is Nothing Then
            Throw New ArgumentNullException(ResourceStrings.GetResourceString(-1402918835))
        End If
        Dim outLength As Integer = GetOutputSize(length)
        Dim output() As Byte = EmptyBytes
        If outLength > 0 Then
            output = New Byte(outLength - 1) {}
            ' An input length of zero skips TransformInto and only flushes the buffer. Otherwise
            ' the input is transformed first and the leftover is appended after it, all in one
            ' array sized for input plus buffered bytes.
            Dim count As Integer = If(length > 0, TransformInto(input, inOff, length, output, 0), 0)
            count += CopyPending(output, count)
            If count < output.Length Then
                Dim trimmed(count - 1) As Byte
                Array.Copy(output, 0, trimmed, 0, count)
                output = trimmed
            End If
        Else
            ' With no input and nothing buffered, only the state is reset and the shared empty
            ' array is returned.
            Reset()
        End If
        Return output
    End Function

    Public Overrides Function CopyPending(ByVal output() As Byte, ByVal outOff As Integer) As Integer
        Try
            If _bufferCount <> 0 Then
                ' A leftover partial block is an error unless the cipher reports that partial
                ' blocks are acceptable.
                If Not _transform.IsPartialBlockOkay() Then
                    Throw New CodecException(ResourceStrings.GetResourceString(-1402918848))
                End If
                If outOff + _bufferCount > output.Length Then
                    Throw New CodecException(ResourceStrings.GetResourceString(-1402918882))
                End If
                ' The whole buffer is processed in place, but only the first _bufferCount bytes of
                ' the result are copied out.
                _transform.ProcessBlock(_buffer, 0, _buffer, 0)
                Array.Copy(_buffer, 0, output, outOff, _bufferCount)
            End If
            ' Return captures the count before the Finally block's Reset zeroes it, so the caller
            ' still gets the number of bytes written. The Reset also runs when either check
            ' throws, which discards the leftover bytes.
            Return _bufferCount
        Finally
            Reset()
        End Try
    End Function

    ''' <summary>
    ''' Zeroes the whole buffer, clears the count and resets the cipher, so the object can start a
    ''' new message.
    ''' </summary>
    Public Overrides Sub Reset()
        Array.Clear(_buffer, 0, _buffer.Length)
        _bufferCount = 0
        _transform.Reset()
    End Sub
End Class
End Namespace
