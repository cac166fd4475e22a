' Holds a System.Enum value whose enum type is fixed at construction. SetValue and AssignFrom
' convert incoming data into that type rather than replacing it. Integer-like variants become a
' member of the current type through Enum.ToObject. Another EnumVariant is taken as is when its
' type matches, and rebuilt in this type otherwise.
Namespace VSTO880
Friend NotInheritable Class EnumVariant : Inherits [Variant]
    Private _value As System.Enum
    Public Sub New(ByVal value As System.Enum)
        ' A Nothing argument falls back to the private placeholder enum's zero member, so _value
        ' is never Nothing and GetType on it always works. Such a variant then converts everything
        ' it receives into the placeholder type.
        _value = If(value, CType(EnumPlaceholder.Value, System.Enum))
    End Sub
    Public Function GetEnum() As System.Enum
        Return _value
    End Function
    Public Sub SetEnum(ByVal value As System.Enum)
        If value Is Nothing Then
            Throw New System.ArgumentException()
        End If
        _value = value
    End Sub
    Public Overrides Function BoxedValue() As Object
        Return GetEnum()
    End Function
    Public Overrides Sub SetValue(ByVal value As Object)
        ' The text form is parsed against the current enum type, so either a member name or a
        ' numeric string is accepted, while an unknown name throws. A Nothing value throws at
        ' ToString.
        SetEnum(CType(System.Enum.Parse(GetEnum().GetType(), value.ToString()), System.Enum))
    End Sub
    Public Overrides Function TypeCode() As Integer
        Return 22
    End Function
    Public Overrides Function AssignFrom(ByVal other As [Variant]) As [Variant]
        wl(other.wl())
        Dim node As Integer = other.TypeCode()
        Select Case node
            Case 13
                ' The number becomes a member of the current enum type even when no named member
                ' has that value. With a DayOfWeek variant, an Int32Value whose ane() is 3 gives
                ' Wednesday.
                SetEnum(CType(System.Enum.ToObject(_value.GetType(), CType(other, Int16Value).aln()), System.Enum))
            Case 8
                SetEnum(CType(System.Enum.ToObject(_value.GetType(), CType(other, Int32Value).ane()), System.Enum))
            Case 7
                SetEnum(CType(System.Enum.ToObject(_value.GetType(), CType(other, Int64Value).fv()), System.Enum))
            Case 20
                SetEnum(CType(System.Enum.ToObject(_value.GetType(), CType(other, UInt16Value).kh()), System.Enum))
            Case 2
                SetEnum(CType(System.Enum.ToObject(_value.GetType(), CType(other, UIntValue).Value), System.Enum))
            Case 11
                SetEnum(CType(System.Enum.ToObject(_value.GetType(), CType(other, UInt64Value).xw()), System.Enum))
            Case 4
                SetEnum(CType(System.Enum.ToObject(_value.GetType(), CType(other, SByteVariant).GetSByte()), System.Enum))
            Case 10
                SetEnum(CType(System.Enum.ToObject(_value.GetType(), CType(other, ByteVariant).GetByte()), System.Enum))
            Case 5
                SetEnum(CType(System.Enum.ToObject(_value.GetType(), CType(other, NullValue).yo()), System.Enum))
            Case 22
                Dim enumType As System.Type = _value.GetType()
                Dim source As System.Enum = CType(other, EnumVariant).GetEnum()
                ' A matching type keeps the source value itself. A different enum type is
                ' converted into this variant's type from the source's value.
                If source.GetType() Is enumType Then
                    SetEnum(source)
                Else
                    SetEnum(CType(System.Enum.ToObject(enumType, CObj(source)), System.Enum))
                End If
            ' Floating-point, Boolean, pointer and any other codes are rejected.
            Case Else
                Throw New System.ArgumentOutOfRangeException()
        End Select
        Return Me
    End Function
    Public Overrides Function Clone() As [Variant]
        ' The copy is built from the same enum value, so it keeps this variant's enum type.
        Dim copy As New EnumVariant(_value)
        copy.wl(wl())
        Return copy
    End Function
    ''' <summary>
    ''' Used only as the fallback type when the constructor receives Nothing.
    ''' </summary>
    Private Enum EnumPlaceholder As Integer
        Value = 0
    End Enum
End Class
End Namespace
