' Holds counters, a flag byte, two integers, a name and protection entries, all private and with
' no members.
Namespace VSTO880
Friend NotInheritable Class ModuleHeader
    Private _counters() As CounterState
    Private _flags As Byte
    Private _first As Integer
    Private _second As Integer
    Private _name As String
    Private _protections() As ProtectionInfo
End Class
End Namespace
