' Holds the description of one argument as a tagged record: a name, Optional and ByRef flags, an
' array of Node modifiers, and a position and length. Each is set and read through a paired
' Get/Set method that does no checking.
Namespace VSTO880
Friend NotInheritable Class ArgumentDescriptor : Inherits TagBase
    ''' <summary>
    ''' 标识符名称。
    ''' </summary>
    Private _Name As String
    Private _bOptional As Boolean
    Private _bByRef As Boolean
    Private _defs() As Node
    ''' <summary>
    ''' Position and length both start at -1 and keep that value until SetPosition or SetLength is
    ''' called. A reader therefore sees -1 for a descriptor whose location was never set.
    ''' </summary>
    Private _nPosition As Integer = -1
    Private _nLength As Integer = -1
    Public Function GetName() As String
        Return _Name
    End Function
    Public Sub SetName(ByVal value As String)
        _Name = value
    End Sub
    Public Function GetOptional() As Boolean
        Return _bOptional
    End Function
    Public Sub SetOptional(ByVal value As Boolean)
        _bOptional = value
    End Sub
    Public Function GetByRef() As Boolean
        Return _bByRef
    End Function
    Public Sub SetByRef(ByVal value As Boolean)
        _bByRef = value
    End Sub
    ''' <summary>
    ''' Returns the stored array itself, so a caller that changes its elements changes this
    ''' descriptor's modifiers too. It is Nothing until SetModifiers runs.
    ''' </summary>
    Public Function GetModifiers() As Node()
        Return _defs
    End Function
    Public Sub SetModifiers(ByVal value As Node())
        _defs = value
    End Sub
    Public Function GetPosition() As Integer
        Return _nPosition
    End Function
    Public Sub SetPosition(ByVal value As Integer)
        _nPosition = value
    End Sub
    Public Function GetLength() As Integer
        Return _nLength
    End Function
    Public Sub SetLength(ByVal value As Integer)
        _nLength = value
    End Sub
    ''' <summary>
    ''' Interval overrides the same member with 3, so the two record types report different tag
    ''' codes.
    ''' </summary>
    Public Overrides Function TagCode() As Byte
        Return 2
    End Function
End Class
End Namespace
