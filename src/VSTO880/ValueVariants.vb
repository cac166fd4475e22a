Namespace VSTO880
''' <summary>A typed value of the virtual machine. wl is the declared type the value was made for.</summary>
Friend MustInherit Class [Variant]
    ''' <summary>
    ''' This is set only through wl(type) or copied in AssignFrom. It is kept apart from the runtime
    ''' type of the stored value.
    ''' </summary>
    Private _declaredType As System.Type
    Private _value As Object
    ''' <summary>
    ''' Read and write of the declared type share the name wl as two overloads.
    ''' </summary>
    Public Function wl() As System.Type
        Return _declaredType
    End Function
    Public Sub wl(ByVal declaredType As System.Type)
        _declaredType = declaredType
    End Sub
    ''' <summary>
    ''' Every concrete subclass here returns its own fixed code, and no two of them share a code.
    ''' </summary>
    Public MustOverride Function TypeCode() As Integer
    Public Overridable Function BoxedValue() As Object
        Return _value
    End Function
    Public Overridable Sub SetValue(ByVal value As Object)
        _value = value
    End Sub
    ''' <summary>
    ''' MemberwiseClone is shallow, so the clone and the original hold the same stored object and
    ''' the same declared type.
    ''' </summary>
    Public Overridable Function Clone() As [Variant]
        Return CType(MemberwiseClone(), [Variant])
    End Function
    ''' <summary>
    ''' The value is copied through the overridable SetValue, so an override in a subclass sees it.
    ''' Me is returned so calls can be chained, and a Nothing argument raises
    ''' NullReferenceException.
    ''' </summary>
    Public Overridable Function AssignFrom(ByVal other As [Variant]) As [Variant]
        wl(other.wl())
        SetValue(other.BoxedValue())
        Return Me
    End Function
End Class

Friend MustInherit Class UnsupportedValue : Inherits [Variant]
End Class

Friend NotInheritable Class FloatValue : Inherits [Variant]
    Public ReadOnly Property Value As Single
        Get
            ' CSng converts whatever is stored. For example, a Double 1.5 gives 1.5F, and Nothing
            ' gives 0.
            Return CSng(BoxedValue())
        End Get
    End Property
    Public Overrides Function TypeCode() As Integer
        Return 21
    End Function
End Class

Friend NotInheritable Class ByteVariant : Inherits [Variant]
    Public Function GetByte() As Byte
        ' CByte rounds to even and throws OverflowException outside 0 to 255. For example, 2.5
        ' gives 2 and 300 throws.
        Return CByte(BoxedValue())
    End Function
    Public Overrides Function TypeCode() As Integer
        Return 10
    End Function
End Class

Friend NotInheritable Class Int16Value : Inherits [Variant]
    Public Function aln() As Short
        ' CShort throws OverflowException outside -32768 to 32767, and Nothing gives 0.
        Return CShort(BoxedValue())
    End Function
    Public Overrides Function TypeCode() As Integer
        Return 13
    End Function
End Class

Friend NotInheritable Class Int32Value : Inherits [Variant]
    Public Function ane() As Integer
        ' CInt rounds to even, so 2.5 gives 2 and 3.5 gives 4. Nothing gives 0.
        Return CInt(BoxedValue())
    End Function
    Public Overrides Function TypeCode() As Integer
        Return 8
    End Function
End Class

Friend NotInheritable Class Int64Value : Inherits [Variant]
    Public Function fv() As Long
        Return CLng(BoxedValue())
    End Function
    Public Overrides Function TypeCode() As Integer
        Return 7
    End Function
End Class

Friend NotInheritable Class UInt16Value : Inherits [Variant]
    Public Function kh() As UShort
        ' CUShort throws OverflowException for a negative stored value.
        Return CUShort(BoxedValue())
    End Function
    Public Overrides Function TypeCode() As Integer
        Return 20
    End Function
End Class

Friend NotInheritable Class UIntValue : Inherits [Variant]
    Public ReadOnly Property Value As UInteger
        Get
            ' CUInt throws OverflowException for a negative stored value, such as -1.
            Return CUInt(BoxedValue())
        End Get
    End Property
    Public Overrides Function TypeCode() As Integer
        Return 2
    End Function
End Class

Friend NotInheritable Class NullValue : Inherits [Variant]
    Public Function yo() As Object
        ' The stored object is returned with no conversion.
        Return BoxedValue()
    End Function
    Public Overrides Function TypeCode() As Integer
        Return 5
    End Function
End Class

Friend NotInheritable Class BooleanValue : Inherits [Variant]
    Public Function anb() As Boolean
        Return CBool(BoxedValue())
    End Function
    Public Overrides Function TypeCode() As Integer
        Return 19
    End Function
End Class

Friend NotInheritable Class PointerValue : Inherits [Variant]
    Public ReadOnly Property Pointer As IntPtr
        Get
            ' When nothing is stored, the If operator gives IntPtr.Zero.
            Return If(BoxedValue(), IntPtr.Zero)
        End Get
    End Property
    Public Overrides Function TypeCode() As Integer
        Return 15
    End Function
End Class

Friend NotInheritable Class ArrayStorage : Inherits [Variant]
    Public Overrides Function TypeCode() As Integer
        Return 1
    End Function
End Class

Friend NotInheritable Class StringValue : Inherits [Variant]
    Public Overrides Function TypeCode() As Integer
        Return 18
    End Function
End Class

Friend NotInheritable Class UIntPtrValue : Inherits [Variant]
    Public Overrides Function TypeCode() As Integer
        Return 16
    End Function
End Class

Friend NotInheritable Class CharValue : Inherits [Variant]
    Public Overrides Function TypeCode() As Integer
        Return 6
    End Function
End Class

Friend NotInheritable Class ObjectValue : Inherits [Variant]
    Public Sub New(ByVal value As Object)
        ' This is the only subclass that takes its value at construction, and it stores the value
        ' through SetValue like the other paths.
        SetValue(value)
    End Sub
    Public Overrides Function TypeCode() As Integer
        Return 17
    End Function
End Class

Friend NotInheritable Class UInt64Value : Inherits [Variant]
    Public Function xw() As ULong
        ' CULng throws OverflowException for negative values, and Nothing gives 0.
        Return CULng(BoxedValue())
    End Function
    Public Overrides Function TypeCode() As Integer
        Return 11
    End Function
End Class
End Namespace
