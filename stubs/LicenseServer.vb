' Stand-in for the licence server that the add-in's licence check asks; it can't be had
' here, so it always refuses: no trial, no connection, no verification.
Namespace LicenseServer
    Public NotInheritable Class LicenseClient
        Private Sub New()
        End Sub
        Public Shared Function IsTrialActive(ByVal machineKey As String) As Boolean
            Return False
        End Function
        Public Shared Function Connect(ByVal machineKey As String) As Boolean
            Return False
        End Function
        Public Shared Function Verify(ByVal machineKey As String) As Boolean
            Return False
        End Function
    End Class
End Namespace
