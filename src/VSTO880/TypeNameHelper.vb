' Takes apart and rebuilds the array, ByRef and pointer layers of a type. GetTypeModifiers reads
' the layers from a System.Type, and ParseTypeModifiers reads them from the suffixes of a type
' name. Both record each layer as a TypeArgument whose ajz is 1 for an array (with aka holding the
' rank), 0 for ByRef and 2 for a pointer, and both start at the outermost layer and work inward.
' ApplyTypeModifiers walks such a list over a base type using MakeArrayType, MakeByRefType and
' MakePointerType.
Namespace VSTO880
Friend NotInheritable Class TypeNameHelper
    Private Sub New()
    End Sub
    Public Shared Function GetRootElementType(ByVal t As System.Type) As System.Type
        ' Strips every layer recursively, so Int32[][]& comes back as Int32.
        If t.IsByRef OrElse t.IsArray OrElse t.IsPointer Then
            Return TypeNameHelper.GetRootElementType(t.GetElementType())
        Else
            Return t
        End If
    End Function
    Public Shared Function GetElementTypeOrSelf(ByVal t As System.Type) As System.Type
        ' Removes exactly one ByRef or pointer layer but keeps arrays. Int32& gives Int32, Int32[]
        ' stays Int32[], and Int32[]& gives Int32[].
        If t.HasElementType AndAlso t.IsArray = False Then
            t = t.GetElementType()
        End If
        Return t
    End Function
    Public Shared Function GetTypeModifiers(ByVal t As System.Type) As GenericList(Of TypeArgument)
        Dim stack As New GenericList(Of TypeArgument)()
        Dim iterator As System.Type = t
        Dim format As TypeArgument
        ' The loop ends at the first type with no array, ByRef or pointer layer. For Int32[]& it
        ' records ByRef first and then an array of rank 1.
        Do While True
            If iterator.IsArray Then
                format = New TypeArgument()
                format.ajz = 1
                ' GetArrayRank is 1 both for a vector and for a rank-1 multidimensional array, so
                ' this list does not tell the two apart.
                format.aka = iterator.GetArrayRank()
                stack.he(format)
            ElseIf iterator.IsByRef Then
                format = New TypeArgument()
                format.ajz = 0
                stack.he(format)
            ElseIf iterator.IsPointer Then
                format = New TypeArgument()
                format.ajz = 2
                stack.he(format)
            Else
                Exit Do
            End If
            iterator = iterator.GetElementType()
        Loop
        Return stack
    End Function
    Public Shared Function ParseTypeModifiers(ByVal name As String) As GenericList(Of TypeArgument)
        Dim start As String = name
        Dim iterator As Integer
        Dim stack As New GenericList(Of TypeArgument)()
        Dim value As TypeArgument
        Do While True
            ' Each matched suffix is recorded and cut off, and the loop repeats until no suffix
            ' matches. Stacked suffixes are therefore read from the end of the name inward.
            If start.EndsWith(ResourceStrings.GetResourceString(-1402919974), StringComparison.Ordinal) Then
                value = New TypeArgument()
                value.ajz = 0
                stack.he(value)
                start = start.Substring(0, start.Length - 1)
            ElseIf start.EndsWith(ResourceStrings.GetResourceString(-1402919982), StringComparison.Ordinal) Then
                value = New TypeArgument()
                value.ajz = 2
                stack.he(value)
                start = start.Substring(0, start.Length - 1)
            ElseIf start.EndsWith(ResourceStrings.GetResourceString(-1402919990), StringComparison.Ordinal) Then
                ' This two-character suffix records rank 1 and removes both characters.
                value = New TypeArgument()
                value.ajz = 1
                value.aka = 1
                stack.he(value)
                start = start.Substring(0, start.Length - 2)
            ElseIf start.EndsWith(ResourceStrings.GetResourceString(-1402919997), StringComparison.Ordinal) Then
                ' Other array forms are scanned backward from the second-to-last character. Each
                ' comma adds a dimension, '[' marks the start, and any other character throws. Two
                ' commas give rank 3, while a digit inside the brackets fails.
                Dim count As Integer = 1
                Dim startpos As Integer = -1
                iterator = start.Length - 2
                Do While iterator >= 0
                    Select Case start.Chars(iterator)
                        Case ","c
                            count += 1
                        Case "["c
                            startpos = iterator
                            ' Setting iterator to -1 makes the decrement below end the scan.
                            iterator = -1
                        Case Else
                            Throw New InvalidOperationException(ResourceStrings.GetResourceString(-1402919944))
                    End Select
                    iterator -= 1
                Loop
                ' Reaching the start of the name without finding '[' throws.
                If startpos < 0 Then
                    Throw New InvalidOperationException(ResourceStrings.GetResourceString(-1402919958))
                End If
                ' Everything from '[' onward is dropped before the next pass.
                start = start.Substring(0, startpos)
                value = New TypeArgument()
                value.ajz = 1
                value.aka = count
                stack.he(value)
            Else
                Exit Do
            End If
        Loop
        Return stack
    End Function
    ''' <summary>
    ''' Wraps t in one layer for each entry taken from qual with hd, using the same ajz codes the
    ''' readers produce. An ajz outside 0 to 2 adds no layer.
    ''' </summary>
    Public Shared Function ApplyTypeModifiers(ByVal t As System.Type, ByVal qual As GenericList(Of TypeArgument)) As System.Type
        Dim s As System.Type = t
        Do While qual.Count > 0
            Dim q As TypeArgument = qual.hd()
            Select Case q.ajz
                Case 1
                    ' Rank 1 uses the parameterless MakeArrayType, which builds a vector such as
                    ' Int32[]; MakeArrayType(1) would build a rank-1 multidimensional array type
                    ' instead.
                    If q.aka = 1 Then
                        s = s.MakeArrayType()
                    Else
                        s = s.MakeArrayType(q.aka)
                    End If
                Case 0
                    s = s.MakeByRefType()
                Case 2
                    s = s.MakePointerType()
            End Select
        Loop
        Return s
    End Function
End Class
End Namespace
