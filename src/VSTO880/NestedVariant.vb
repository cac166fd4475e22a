' Variant with type code 14 that holds a reference to another [Variant]. Its AssignFrom accepts
' only another NestedVariant.
Namespace VSTO880
Friend NotInheritable Class NestedVariant : Inherits UnsupportedValue
    Private _inner As [Variant]
    Public Function GetInner() As [Variant]
        Return _inner
    End Function
    Public Sub SetInner(ByVal value As [Variant])
        _inner = value
    End Sub
    Public Overrides Function TypeCode() As Integer
        Return 14
    End Function
    Public Overrides Function AssignFrom(ByVal other As [Variant]) As [Variant]
        wl(other.wl())
        Dim node As Integer = other.TypeCode()
        Select Case node
            Case 14
                ' The inner variant is shared by reference, not cloned, so both holders see any
                ' later change to it.
                SetInner(CType(other, NestedVariant).GetInner())
            Case Else
                Throw New System.ArgumentOutOfRangeException()
        End Select
        Return Me
    End Function
    Public Overrides Function Clone() As [Variant]
        Dim copy As New NestedVariant()
        ' Clone is shallow: the copy points at the same inner variant.
        copy.SetInner(GetInner())
        copy.wl(wl())
        Return copy
    End Function
End Class
End Namespace
