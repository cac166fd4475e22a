' Holds one private Integer, with no members to read or set it.
Namespace VSTO880
Friend NotInheritable Class ProtectionInfo
    Private _value As Integer
End Class
End Namespace
