' Tagged record holding a start and an end integer with plain getters and setters. It reports tag
' code 3 and enforces no order between the two values.
Namespace VSTO880
Friend NotInheritable Class Interval : Inherits TagBase
    Private _Start As Integer
    Private _End As Integer
    Public Function GetStart() As Integer
        Return _Start
    End Function
    Public Sub SetStart(ByVal value As Integer)
        _Start = value
    End Sub
    Public Function GetEnd() As Integer
        Return _End
    End Function
    Public Sub SetEnd(ByVal value As Integer)
        _End = value
    End Sub
    Public Overrides Function TagCode() As Byte
        Return 3
    End Function
End Class
End Namespace
