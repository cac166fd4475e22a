' Wraps one SByte as a [Variant] with type code 4. SetValue narrows boxed numeric values with
' CSByte, truncating floating-point values toward zero first, and hands anything else to
' Convert.ToSByte. AssignFrom applies the same conversions to other variants, chosen by their type
' code.
Namespace VSTO880
Friend NotInheritable Class SByteVariant : Inherits [Variant]
    Private _value As SByte
    Public Function GetSByte() As SByte
        Return _value
    End Function
    Public Sub SetSByte(ByVal v As SByte)
        _value = v
    End Sub
    Public Overrides Function BoxedValue() As Object
        Return GetSByte()
    End Function
    Public Overrides Sub SetValue(ByVal value As Object)
        ' Each numeric type is unboxed with DirectCast to its exact type before narrowing, because
        ' DirectCast on a boxed value requires the exact type.
        If TypeOf value Is Byte Then
            SetSByte(CSByte(DirectCast(value, Byte)))
            Return
        End If
        If TypeOf value Is Short Then
            SetSByte(CSByte(DirectCast(value, Short)))
            Return
        End If
        If TypeOf value Is Integer Then
            SetSByte(CSByte(DirectCast(value, Integer)))
            Return
        End If
        If TypeOf value Is Long Then
            SetSByte(CSByte(DirectCast(value, Long)))
            Return
        End If
        If TypeOf value Is UShort Then
            SetSByte(CSByte(DirectCast(value, UShort)))
            Return
        End If
        If TypeOf value Is UInteger Then
            SetSByte(CSByte(DirectCast(value, UInteger)))
            Return
        End If
        If TypeOf value Is ULong Then
            SetSByte(CSByte(DirectCast(value, ULong)))
            Return
        End If
        ' Fix truncates before CSByte, which would otherwise round, so 2.7 becomes 2 rather than
        ' 3.
        If TypeOf value Is Single Then
            SetSByte(CSByte(Fix(DirectCast(value, Single))))
            Return
        End If
        If TypeOf value Is Double Then
            SetSByte(CSByte(Fix(DirectCast(value, Double))))
            Return
        End If
        ' SByte, Boolean, Decimal, strings and other IConvertible values go through
        ' Convert.ToSByte; a Nothing value gives 0.
        SetSByte(System.Convert.ToSByte(value))
    End Sub
    Public Overrides Function Clone() As [Variant]
        Dim copy As New SByteVariant()
        copy.SetSByte(_value)
        copy.wl(wl())
        Return copy
    End Function
    Public Overrides Function TypeCode() As Integer
        Return 4
    End Function
    Public Overrides Function AssignFrom(ByVal src As [Variant]) As [Variant]
        ' wl is applied first, so it has already changed when an unsupported code throws.
        wl(src.wl())
        Select Case src.TypeCode()
            Case 19
                SetSByte(System.Convert.ToSByte(CType(src, BooleanValue).anb()))
            Case 4
                SetSByte(CType(src, SByteVariant).GetSByte())
            Case 22
                ' The enum is boxed and converted through its underlying value, so a member whose
                ' value is 5 gives 5.
                SetSByte(System.Convert.ToSByte(CObj(CType(src, EnumVariant).GetEnum())))
            Case 10
                SetSByte(CSByte(CType(src, ByteVariant).GetByte()))
            Case 13
                SetSByte(CSByte(CType(src, Int16Value).aln()))
            Case 8
                SetSByte(CSByte(CType(src, Int32Value).ane()))
            Case 20
                SetSByte(CSByte(CType(src, UInt16Value).kh()))
            Case 2
                SetSByte(CSByte(CType(src, UIntValue).Value))
            Case 7
                SetSByte(CSByte(CType(src, Int64Value).fv()))
            Case 11
                SetSByte(CSByte(CType(src, UInt64Value).xw()))
            Case 5
                SetSByte(System.Convert.ToSByte(CType(src, NullValue).yo()))
            Case 15
                ' The pointer is first read as an Int32, which throws when a 64-bit pointer value
                ' does not fit, and is then narrowed.
                SetSByte(CSByte(CType(src, PointerValue).Pointer.ToInt32()))
            Case 21
                ' Floating-point sources are truncated toward zero, matching SetValue.
                SetSByte(CSByte(Fix(CType(src, FloatValue).Value)))
            Case 12
                SetSByte(CSByte(Fix(CType(src, DoubleVariant).GetDouble())))
            ' Any other type code throws, for example a NestedVariant's 14.
            Case Else
                Throw New System.ArgumentOutOfRangeException()
        End Select
        Return Me
    End Function
End Class
End Namespace
