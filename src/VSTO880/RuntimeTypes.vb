Namespace VSTO880
''' <summary>
''' Each subclass must supply a single byte through TagCode.
''' </summary>
Friend MustInherit Class TagBase
    Public MustOverride Function TagCode() As Byte
End Class

Friend Class Node
End Class

Friend NotInheritable Class CounterState
End Class

Friend MustInherit Class ByteBlobBase
End Class

''' <summary>
''' All three constructors pass their arguments straight to System.Exception, so Message and
''' InnerException behave as they do there.
''' </summary>
Friend Class ErrorBase : Inherits System.Exception
    Public Sub New()
    End Sub
    Public Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub
    Public Sub New(ByVal message As String, ByVal innerException As System.Exception)
        MyBase.New(message, innerException)
    End Sub
End Class

''' <summary>
''' Only a message can be given here, so a CodecException never carries an inner exception.
''' </summary>
Friend NotInheritable Class CodecException : Inherits ErrorBase
    Public Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub
End Class

Friend MustInherit Class ff
    Public MustOverride Function AlgorithmName() As String
    Public MustOverride Function GetBlockSize() As Integer
    Public MustOverride Function DoFinal() As Byte()
    Public MustOverride Sub Reset()
End Class

Friend MustInherit Class BlockCipher
    Public MustOverride Function AlgorithmName() As String
    Public MustOverride Sub Init(ByVal forEncryption As Boolean, ByVal parameters As ByteBlobBase)
    Public MustOverride Function GetBlockSize() As Integer
    Public MustOverride Function ProcessBlock(ByVal input() As Byte, ByVal inOff As Integer, ByVal output() As Byte, ByVal outOff As Integer) As Integer
    Public MustOverride Function IsPartialBlockOkay() As Boolean
    Public MustOverride Sub Reset()
End Class

''' <summary>A last-in, first-out list: he pushes, hd pops.</summary>
Friend NotInheritable Class GenericList(Of T)
    ''' <summary>
    ''' A Stack backs the list, so the order is last in, first out. For example, he(1), he(2) and
    ''' then hd() returns 2.
    ''' </summary>
    Private ReadOnly _items As New System.Collections.Generic.Stack(Of T)
    Public ReadOnly Property Count As Integer
        Get
            Return _items.Count
        End Get
    End Property
    Public Sub he(ByVal item As T)
        _items.Push(item)
    End Sub
    Public Function hd() As T
        ' Popping an empty list throws InvalidOperationException, so callers should check Count
        ' first.
        Return _items.Pop()
    End Function
End Class

''' <summary>One type modifier: ajz 0 by-ref, 1 array (aka its rank), 2 pointer.</summary>
Friend NotInheritable Class TypeArgument
    Public ajz As Integer
    Public aka As Integer
End Class

Friend NotInheritable Class TypeCache
    Public Shared ReadOnly ObjectType As System.Type = GetType(Object)
    Public Shared ReadOnly EnumType As System.Type = GetType(System.Enum)
    Public Shared ReadOnly ValueTypeRef As System.Type = GetType(System.ValueType)
    Public Shared Function IsNullableType(ByVal t As System.Type) As Boolean
        ' AndAlso skips GetGenericTypeDefinition for non-generic types, where that call would
        ' throw. GetType(Integer?) gives True, and GetType(Integer) or GetType(List(Of Integer))
        ' gives False.
        Return t.IsGenericType AndAlso t.GetGenericTypeDefinition() Is GetType(System.Nullable(Of ))
    End Function
End Class

''' <summary>
''' Entry of the protected-method virtual machine. The hidden method bodies it would run are
''' not part of the source, so every call says so.
''' </summary>
Friend NotInheritable Class a
    Friend Shared Function fm() As a
        ' Each call returns a new instance, and no state is shared between them.
        Return New a()
    End Function
    ''' <summary>The method that asks the virtual machine to run its hidden body.</summary>
    Friend Shared Function fn() As System.Reflection.MethodBase
        ' Frame 1 is the frame of whichever method called fn, so the result names that caller.
        Return New System.Diagnostics.StackFrame(1).GetMethod()
    End Function
    Friend Function azf(ByVal method As Object, ByVal name As String, ByVal args() As Object) As Object
        ' This always throws. With method Nothing and name "X" the message reads "The protected
        ' body of X is not available.", and args is never read.
        Throw New NotSupportedException("The protected body of " & CStr(If(method Is Nothing, name, method.ToString())) & " is not available.")
    End Function
End Class
End Namespace
