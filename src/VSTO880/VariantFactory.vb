' Builds the [Variant] subclass that matches a value and a declared type. CreateVariant returns an
' existing variant unchanged, takes the type from the value when none is given, strips one ByRef
' or pointer layer, and then tests the type against a fixed list. The first match picks the
' variant class. Enum and other value-type results are built with their value and returned
' directly. Every other branch creates an empty variant and then passes any non-Nothing value to
' its SetValue.
Namespace VSTO880
Friend NotInheritable Class VariantFactory
    Private Sub New()
    End Sub
    ''' <summary>
    ''' True when dtype is neither T itself nor a class derived from T, and callers test for False.
    ''' For sealed primitives such as Int32, only Int32 itself matches.
    ''' </summary>
    Private Shared Function NotSameNorDerivedType(Of T)(ByVal dtype As System.Type) As Boolean
        Dim otype As System.Type = GetType(T)
        Return dtype IsNot otype AndAlso Not dtype.IsSubclassOf(otype)
    End Function
    ''' <summary>
    ''' 创建node统一的创建和赋值函数。
    ''' </summary>
    ''' <param name="val">指定的值。</param>
    ''' <param name="dtype">指定的类型。</param>
    Public Shared Function CreateVariant(ByVal val As Object, ByVal dtype As System.Type) As [Variant]
        ' A value that already is a variant is returned as is, and dtype is ignored.
        Dim node As [Variant] = TryCast(val, [Variant])
        If node IsNot Nothing Then
            Return node
        End If
        ' With neither a type nor a value there is nothing to infer, so an empty NullValue is
        ' returned.
        If dtype Is Nothing Then
            If val IsNot Nothing Then
                dtype = val.GetType()
            Else
                Return New NullValue()
            End If
        End If
        ' ByRef types, such as those of ByRef parameters, are reduced to their element type here.
        ' Arrays are kept so that they reach the Array branch.
        dtype = TypeNameHelper.GetElementTypeOrSelf(dtype)
        If dtype Is TypeCache.ObjectType Then
            node = New NullValue()
            ' For an Object-typed slot, the value's own type is passed to wl unless the value is a
            ' plain Object or Nothing.
            If val IsNot Nothing AndAlso val.GetType() IsNot TypeCache.ObjectType Then
                node.wl(val.GetType())
            End If
        ElseIf NotSameNorDerivedType(Of System.Array)(dtype) = False Then
            node = New ArrayStorage()
        ElseIf NotSameNorDerivedType(Of System.String)(dtype) = False Then
            node = New StringValue()
        ElseIf NotSameNorDerivedType(Of System.IntPtr)(dtype) = False Then
            node = New PointerValue()
        ElseIf NotSameNorDerivedType(Of System.UIntPtr)(dtype) = False Then
            node = New UIntPtrValue()
        ElseIf NotSameNorDerivedType(Of System.UInt64)(dtype) = False Then
            node = New UInt64Value()
        ElseIf NotSameNorDerivedType(Of System.UInt32)(dtype) = False Then
            node = New UIntValue()
        ElseIf NotSameNorDerivedType(Of System.UInt16)(dtype) = False Then
            node = New UInt16Value()
        ElseIf NotSameNorDerivedType(Of System.Int64)(dtype) = False Then
            node = New Int64Value()
        ElseIf NotSameNorDerivedType(Of System.Int32)(dtype) = False Then
            node = New Int32Value()
        ElseIf NotSameNorDerivedType(Of System.Int16)(dtype) = False Then
            node = New Int16Value()
        ElseIf NotSameNorDerivedType(Of System.Byte)(dtype) = False Then
            node = New ByteVariant()
        ElseIf NotSameNorDerivedType(Of System.SByte)(dtype) = False Then
            node = New SByteVariant()
        ElseIf NotSameNorDerivedType(Of System.Double)(dtype) = False Then
            node = New DoubleVariant()
        ElseIf NotSameNorDerivedType(Of System.Single)(dtype) = False Then
            node = New FloatValue()
        ElseIf NotSameNorDerivedType(Of System.Boolean)(dtype) = False Then
            node = New BooleanValue()
        ElseIf NotSameNorDerivedType(Of System.Char)(dtype) = False Then
            node = New CharValue()
        ElseIf TypeCache.IsNullableType(dtype) Then
            Dim typeNode As New NullValue()
            typeNode.wl(dtype)
            node = typeNode
        ElseIf NotSameNorDerivedType(Of System.Enum)(dtype) = False Then
            Dim vaule As System.Enum
            ' Without a value, a specific enum type gets its zero value through
            ' Activator.CreateInstance. When dtype is TypeCache.EnumType itself, the variant
            ' receives Nothing and falls back to its placeholder.
            If val Is Nothing Then
                If dtype Is TypeCache.EnumType Then
                    vaule = Nothing
                Else
                    vaule = CType(System.Activator.CreateInstance(dtype), System.Enum)
                End If
            Else
                ' An enum value declared as TypeCache.EnumType keeps its own type. Otherwise
                ' Enum.ToObject converts the value into dtype, so an Int32 3 with dtype DayOfWeek
                ' gives Wednesday.
                If dtype Is TypeCache.EnumType AndAlso TypeOf val Is System.Enum Then
                    vaule = CType(val, System.Enum)
                Else
                    vaule = CType(System.Enum.ToObject(dtype, val), System.Enum)
                End If
            End If
            node = New EnumVariant(vaule)
            Return node
        ElseIf NotSameNorDerivedType(Of System.ValueType)(dtype) = False Then
            If val Is Nothing Then
                Dim nullable As Object
                If dtype Is TypeCache.ValueTypeRef Then
                    nullable = Nothing
                Else
                    nullable = System.Activator.CreateInstance(dtype)
                End If
                node = New ObjectValue(nullable)
            Else
                ' A value of another type is converted with Convert.ChangeType. If that throws,
                ' the original value is stored unconverted.
                If val.GetType() IsNot dtype Then
                    Try
                        val = System.Convert.ChangeType(val, dtype)
                    Catch
                    End Try
                End If
                node = New ObjectValue(val)
            End If
            Return node
        Else
            ' Types that no branch matched fall back to an empty NullValue, which receives the
            ' value below.
            node = New NullValue()
        End If
        ' A Nothing value leaves the new variant at its default, so a declared Int32 with no value
        ' gives an Int32Value that was never set.
        If val IsNot Nothing Then
            node.SetValue(val)
        End If
        Return node
    End Function
End Class
End Namespace
