' Wraps one Double as a [Variant] that reports type code 12. It accepts values through SetValue,
' or by converting another numeric variant in AssignFrom.
Namespace VSTO880
Friend NotInheritable Class DoubleVariant : Inherits [Variant]
    Private _value As Double
    Public Function GetDouble() As Double
        Return _value
    End Function
    Public Sub SetDouble(ByVal value As Double)
        _value = value
    End Sub
    Public Overrides Function BoxedValue() As Object
        Return GetDouble()
    End Function
    Public Overrides Sub SetValue(ByVal value As Object)
        SetDouble(System.Convert.ToDouble(value))
    End Sub
    Public Overrides Function Clone() As [Variant]
        Dim copy As New DoubleVariant()
        copy.SetDouble(_value)
        copy.wl(wl())
        Return copy
    End Function
    Public Overrides Function TypeCode() As Integer
        Return 12
    End Function
    Public Overrides Function AssignFrom(ByVal src As [Variant]) As [Variant]
        ' wl is applied before the type switch, so it has already run when an unsupported source
        ' throws.
        wl(src.wl())
        ' Each accepted code is cast to its matching variant class and widened with CDbl. 64-bit
        ' integers above 2^53 in magnitude round to the nearest Double.
        Select Case src.TypeCode()
            Case 12
                SetDouble(CType(src, DoubleVariant).GetDouble())
            Case 21
                SetDouble(CDbl(CType(src, FloatValue).Value))
            Case 10
                SetDouble(CDbl(CType(src, ByteVariant).GetByte()))
            Case 13
                SetDouble(CDbl(CType(src, Int16Value).aln()))
            Case 8
                SetDouble(CDbl(CType(src, Int32Value).ane()))
            Case 7
                SetDouble(CDbl(CType(src, Int64Value).fv()))
            Case 4
                SetDouble(CDbl(CType(src, SByteVariant).GetSByte()))
            Case 20
                SetDouble(CDbl(CType(src, UInt16Value).kh()))
            Case 2
                SetDouble(CDbl(CType(src, UIntValue).Value))
            Case 11
                SetDouble(CDbl(CType(src, UInt64Value).xw()))
            Case 5
                SetDouble(CDbl(CType(src, NullValue).yo()))
            ' Booleans, enums, pointers and any other code not listed are rejected.
            Case Else
                Throw New System.ArgumentOutOfRangeException()
        End Select
        Return Me
    End Function
End Class
End Namespace
